Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuote

#Region " Lookup Methods "

    ''' <summary>
    ''' Filters rows already held in memory with DataTable.Select; it makes no database call. Each
    ''' parameter name minus its leading '@' must be a column of dtTable, and each value becomes one
    ''' equality test.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtqQuote, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuote
        ' Criteria are joined with AND. With no parameters the filter is empty, and Select returns
        ' every row of dtTable.
        Dim astrCriteria As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrFiltered() As clsDrqQuote
        Dim drFiltered As clsDrqQuote
        Dim dtReturn As clsDtqQuote

        Try
            ' Create new DataTable instance 
            dtReturn = New clsDtqQuote

            ' Build the filtering 
            For Each spParam In aspParams
                ' Check parameter name 
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Order matters. Strings are tested first, so a numeric-looking string such as
                ' "0042" stays a quoted string and is not turned into the number 42. Booleans are
                ' tested before IsNumeric because IsNumeric returns True for a Boolean, which
                ' would emit True unquoted as a number.
                If TypeOf spParam.Value Is String Then
                    ' Embedded quotes are doubled for the expression syntax. For example, O'Brien
                    ' becomes 'O''Brien'.
                    astrCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Concatenating a Boolean yields "True" or "False". The quoted text is
                    ' converted to the Boolean column type during comparison.
                    astrCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CBool(spParam.Value) & "'")
                ElseIf TypeOf spParam.Value Is Date Then
                    ' The invariant DateTimeFormat renders {0} as "MM/dd/yyyy HH:mm:ss" whatever
                    ' the user's regional settings, which is the form the DataTable expression
                    ' parser reads between # marks. The test is exact to the second, so a date
                    ' with no time part misses rows that have a time part.
                    astrCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant NumberFormat always writes "." as the decimal separator. For
                    ' example, 12.5 stays "12.5" instead of "12,5", and a comma would break the
                    ' expression.
                    astrCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    astrCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Guid).ToString & "'")
                Else
                    ' A DBNull value lands here and fails with type 'System.DBNull'. A Nothing
                    ' value fails at GetType with a NullReferenceException, which the outer Catch
                    ' wraps. Either way, parameters from the nullable Param functions built with
                    ' Nothing cannot be used for in-memory filtering.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Execute the filtering 
            adrFiltered = dtTable.Select(String.Join(" AND ", astrCriteria.ToArray))

            ' Load the returned rows 
            If (Not adrFiltered Is Nothing) Then
                For Each drFiltered In adrFiltered
                    ' ImportRow copies values and RowState, so modified or added rows keep that
                    ' state in dtReturn. dtTable itself is left unchanged.
                    dtReturn.ImportRow(drFiltered)
                Next
            End If
        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' A thread abort is rethrown as itself so callers see the abort, not an
            ' ApplicationException.
            Throw

        Catch exError As Exception

            ' Any failure, including a bad column name in the filter, surfaces as one
            ' ApplicationException with the cause kept as InnerException.
            Throw New ApplicationException("clsDbqQuote.LookupDataTableFromTable: Error filtering data in table ""qQuote"": " & exError.Message, exError)

        End Try

        Return dtReturn

    End Function

#End Region

#Region " Return Parameter Methods "

    ''' <summary>
    ''' Parameter for table field "QuoteID"
    ''' </summary>
    Friend Shared Function ParamQuoteID(ByVal lngQuoteID As Int64) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        ' The leading '@' is required by LookupDataTableFromTable, which strips the first
        ' character to get the column name. Each name here therefore matches a qQuote column.
        spReturn.ParameterName = "@QuoteID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngQuoteID
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteNo"
    ''' </summary>
    Friend Shared Function ParamQuoteNo(ByVal strQuoteNo As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteNo"
        spReturn.SqlDbType = SqlDbType.VarChar
        spReturn.Value = strQuoteNo
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteNo" with SQL wildcards escaped
    ''' </summary>
    ''' <para>SQL wildcard chars are escaped.</para>
    ''' <para>The returned value is suitable for use with a SQL LIKE comparison.</para>
    ''' <para>The returned value is not guarenteed to be SQL injection safe - please use a parameterised query.</para>
    Friend Shared Function LikeParamQuoteNo(ByVal strQuoteNo As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteNo"
        spReturn.SqlDbType = SqlDbType.VarChar
        ' The value is wrapped in % for a contains match, and a literal % is bracketed so LIKE
        ' treats it as a character. For example, "Q-10%" becomes "%Q-10[%]%". An empty string
        ' gives "%%", which matches every non-NULL value.
        spReturn.Value = "%" & strQuoteNo.Replace("[", "[[]").Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]").Replace("_", "[_]") & "%"
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteDescription"
    ''' </summary>
    Friend Shared Function ParamQuoteDescription(ByVal strQuoteDescription As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteDescription"
        spReturn.SqlDbType = SqlDbType.VarChar
        ' A Value of Nothing would leave the parameter unsupplied, so Nothing is sent as DBNull,
        ' which becomes SQL NULL. An empty string is sent as an empty string, not NULL.
        If strQuoteDescription Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strQuoteDescription
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteDescription" with SQL wildcards escaped
    ''' </summary>
    ''' <para>SQL wildcard chars are escaped.</para>
    ''' <para>The returned value is suitable for use with a SQL LIKE comparison.</para>
    ''' <para>The returned value is not guarenteed to be SQL injection safe - please use a parameterised query.</para>
    Friend Shared Function LikeParamQuoteDescription(ByVal strQuoteDescription As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteDescription"
        spReturn.SqlDbType = SqlDbType.VarChar
        ' There is no Nothing check here, so a Nothing argument raises a NullReferenceException at
        ' Replace. The plain Param function maps Nothing to DBNull instead.
        spReturn.Value = "%" & strQuoteDescription.Replace("[", "[[]").Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]").Replace("_", "[_]") & "%"
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteDateTime"
    ''' </summary>
    Friend Shared Function ParamQuoteDateTime(ByVal dtQuoteDateTime As Date) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteDateTime"
        spReturn.SqlDbType = SqlDbType.DateTime
        spReturn.Value = dtQuoteDateTime
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteColourLetterHead"
    ''' </summary>
    Friend Shared Function ParamQuoteColourLetterHead(ByVal blnQuoteColourLetterHead As Boolean) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteColourLetterHead"
        spReturn.SqlDbType = SqlDbType.Bit
        spReturn.Value = blnQuoteColourLetterHead
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuotePrintTermsConditions"
    ''' </summary>
    Friend Shared Function ParamQuotePrintTermsConditions(ByVal blnQuotePrintTermsConditions As Boolean) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuotePrintTermsConditions"
        spReturn.SqlDbType = SqlDbType.Bit
        spReturn.Value = blnQuotePrintTermsConditions
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteIsVerbal"
    ''' </summary>
    Friend Shared Function ParamQuoteIsVerbal(ByVal blnQuoteIsVerbal As Boolean) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteIsVerbal"
        spReturn.SqlDbType = SqlDbType.Bit
        spReturn.Value = blnQuoteIsVerbal
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteGST"
    ''' </summary>
    Friend Shared Function ParamQuoteGST(ByVal decQuoteGST As System.Nullable(Of Decimal)) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteGST"
        ' The money type stores four decimal places, so a value with more places is rounded on the
        ' server.
        spReturn.SqlDbType = SqlDbType.Money
        If (decQuoteGST Is Nothing) Then
            spReturn.Value = DBNull.Value
        Else
            ' Only non-null values are sent. Nothing is mapped to DBNull above, which becomes SQL
            ' NULL.
            spReturn.Value = decQuoteGST
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteFreight"
    ''' </summary>
    Friend Shared Function ParamQuoteFreight(ByVal decQuoteFreight As System.Nullable(Of Decimal)) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteFreight"
        spReturn.SqlDbType = SqlDbType.Money
        If (decQuoteFreight Is Nothing) Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decQuoteFreight
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteProfIndemnity"
    ''' </summary>
    Friend Shared Function ParamQuoteProfIndemnity(ByVal strQuoteProfIndemnity As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteProfIndemnity"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strQuoteProfIndemnity Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strQuoteProfIndemnity
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteProfIndemnity" with SQL wildcards escaped
    ''' </summary>
    ''' <para>SQL wildcard chars are escaped.</para>
    ''' <para>The returned value is suitable for use with a SQL LIKE comparison.</para>
    ''' <para>The returned value is not guarenteed to be SQL injection safe - please use a parameterised query.</para>
    Friend Shared Function LikeParamQuoteProfIndemnity(ByVal strQuoteProfIndemnity As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteProfIndemnity"
        spReturn.SqlDbType = SqlDbType.VarChar
        spReturn.Value = "%" & strQuoteProfIndemnity.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteCurrencyVariation"
    ''' </summary>
    Friend Shared Function ParamQuoteCurrencyVariation(ByVal strQuoteCurrencyVariation As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteCurrencyVariation"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strQuoteCurrencyVariation Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strQuoteCurrencyVariation
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteCurrencyVariation" with SQL wildcards escaped
    ''' </summary>
    ''' <para>SQL wildcard chars are escaped.</para>
    ''' <para>The returned value is suitable for use with a SQL LIKE comparison.</para>
    ''' <para>The returned value is not guarenteed to be SQL injection safe - please use a parameterised query.</para>
    Friend Shared Function LikeParamQuoteCurrencyVariation(ByVal strQuoteCurrencyVariation As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteCurrencyVariation"
        spReturn.SqlDbType = SqlDbType.VarChar
        spReturn.Value = "%" & strQuoteCurrencyVariation.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteLostTo"
    ''' </summary>
    Friend Shared Function ParamQuoteLostTo(ByVal strQuoteLostTo As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteLostTo"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strQuoteLostTo Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strQuoteLostTo
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteLostTo" with SQL wildcards escaped
    ''' </summary>
    ''' <para>SQL wildcard chars are escaped.</para>
    ''' <para>The returned value is suitable for use with a SQL LIKE comparison.</para>
    ''' <para>The returned value is not guarenteed to be SQL injection safe - please use a parameterised query.</para>
    Friend Shared Function LikeParamQuoteLostTo(ByVal strQuoteLostTo As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteLostTo"
        spReturn.SqlDbType = SqlDbType.VarChar
        spReturn.Value = "%" & strQuoteLostTo.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "qQuoteCustomerCompanyCompanyID"
    ''' </summary>
    Friend Shared Function ParamqQuoteCustomerCompanyCompanyID(ByVal lngqQuoteCustomerCompanyCompanyID As Int64) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@qQuoteCustomerCompanyCompanyID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngqQuoteCustomerCompanyCompanyID
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "qCustomerContactContactID"
    ''' </summary>
    Friend Shared Function ParamqCustomerContactContactID(ByVal lngqCustomerContactContactID As Int64) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@qCustomerContactContactID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngqCustomerContactContactID
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "qEmployeeContactContactID"
    ''' </summary>
    Friend Shared Function ParamqEmployeeContactContactID(ByVal lngqEmployeeContactContactID As Int64) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@qEmployeeContactContactID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngqEmployeeContactContactID
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteIsActive"
    ''' </summary>
    Friend Shared Function ParamQuoteIsActive(ByVal blnQuoteIsActive As Boolean) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteIsActive"
        spReturn.SqlDbType = SqlDbType.Bit
        spReturn.Value = blnQuoteIsActive
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "StageID"
    ''' </summary>
    Friend Shared Function ParamStageID(ByVal lngStageID As Int64) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@StageID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngStageID
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "ReferralID"
    ''' </summary>
    Friend Shared Function ParamReferralID(ByVal lngReferralID As Int64) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@ReferralID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngReferralID
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "PaymentID"
    ''' </summary>
    Friend Shared Function ParamPaymentID(ByVal lngPaymentID As Int64) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@PaymentID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngPaymentID
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "TradingNameID"
    ''' </summary>
    Friend Shared Function ParamTradingNameID(ByVal lngTradingNameID As Int64) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@TradingNameID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngTradingNameID
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteEstConversionDate"
    ''' </summary>
    Friend Shared Function ParamQuoteEstConversionDate(ByVal dtQuoteEstConversionDate As System.Nullable(Of Date)) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteEstConversionDate"
        spReturn.SqlDbType = SqlDbType.DateTime
        If (dtQuoteEstConversionDate Is Nothing) Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = dtQuoteEstConversionDate
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteEstSuccessRate"
    ''' </summary>
    Friend Shared Function ParamQuoteEstSuccessRate(ByVal shtQuoteEstSuccessRate As Int16) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteEstSuccessRate"
        spReturn.SqlDbType = SqlDbType.SmallInt
        spReturn.Value = shtQuoteEstSuccessRate
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteActConversionDate"
    ''' </summary>
    Friend Shared Function ParamQuoteActConversionDate(ByVal dtQuoteActConversionDate As System.Nullable(Of Date)) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteActConversionDate"
        spReturn.SqlDbType = SqlDbType.DateTime
        If (dtQuoteActConversionDate Is Nothing) Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = dtQuoteActConversionDate
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteHeader"
    ''' </summary>
    Friend Shared Function ParamQuoteHeader(ByVal strQuoteHeader As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteHeader"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strQuoteHeader Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strQuoteHeader
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "QuoteHeader" with SQL wildcards escaped
    ''' </summary>
    ''' <para>SQL wildcard chars are escaped.</para>
    ''' <para>The returned value is suitable for use with a SQL LIKE comparison.</para>
    ''' <para>The returned value is not guarenteed to be SQL injection safe - please use a parameterised query.</para>
    Friend Shared Function LikeParamQuoteHeader(ByVal strQuoteHeader As String) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@QuoteHeader"
        spReturn.SqlDbType = SqlDbType.VarChar
        spReturn.Value = "%" & strQuoteHeader.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "ParentID"
    ''' </summary>
    Friend Shared Function ParamParentID(ByVal lngParentID As System.Nullable(Of Int64)) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@ParentID"
        spReturn.SqlDbType = SqlDbType.BigInt
        If (lngParentID Is Nothing) Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = lngParentID
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "RevisionNo"
    ''' </summary>
    Friend Shared Function ParamRevisionNo(ByVal intRevisionNo As System.Nullable(Of Int32)) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@RevisionNo"
        spReturn.SqlDbType = SqlDbType.Int
        If (intRevisionNo Is Nothing) Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intRevisionNo
        End If
        Return spReturn

    End Function

    ''' <summary>
    ''' Parameter for table field "RevisionIsActive"
    ''' </summary>
    Friend Shared Function ParamRevisionIsActive(ByVal blnRevisionIsActive As Boolean) As SqlParameter

        Dim spReturn As SqlParameter
        spReturn = New SqlParameter()
        spReturn.ParameterName = "@RevisionIsActive"
        spReturn.SqlDbType = SqlDbType.Bit
        spReturn.Value = blnRevisionIsActive
        Return spReturn

    End Function

#End Region


#Region "User Defined Methods"


    ''' <summary>
    ''' Returns Quote from qQuote based on QuoteID field.
    ''' </summary>
    ''' <param name="lngQuoteID">
    ''' The QuoteID field in table qQuote on which the query will be based.
    ''' </param>
    ''' <para>
    ''' The returned DataSet will contain one table filled with data.
    ''' </para>
    ''' <returns>
    ''' A DataSet containing table "qQuote" filled with data from the database.
    ''' </returns>
    Friend Shared Function GetQuoteByQuoteID(ByVal lngQuoteID As Int64) As DataSet

        'DataSet we will be filling and returning.
        Dim dsReturn As DataSet

        Try
            'SQL strings we will be using.
            Dim strSQL As String
            strSQL = "SELECT TM1.[QuoteID], TM1.[QuoteNo], TM1.[QuoteDescription], TM1.[QuoteDateTime], TM1.[QuoteEstConversionDate], TM1.[QuoteEstSuccessRate] "
            strSQL &= " ,TM1.[QuoteActConversionDate], TM1.[QuoteColourLetterHead], TM1.[QuotePrintTermsConditions], TM1.[QuoteIsVerbal], TM1.[QuoteGST]"
            ' The aliases for joined columns follow the pattern table + field, so the filled
            ' DataTable columns get these exact names rather than the underlying field names.
            strSQL &= " ,TM1.[QuoteFreight], TM1.[QuoteProfIndemnity], TM1.[QuoteCurrencyVariation], TM1.[QuoteLostTo], T2.[CompanyName] AS qQuoteCustomerCompanyCompanyName"
            strSQL &= " ,T3.[ContactFirstName] AS qCustomerContactContactFirstName, T3.[ContactLastName] AS qCustomerContactContactLastName, T3.[ContactEmail] AS qCustomerContactContactEmail"
            strSQL &= " ,T3.[ContactPhone1] AS qCustomerContactContactPhone1, T3.[ContactFax] AS qCustomerContactContactFax, T4.[ContactFirstName] AS qEmployeeContactContactFirstName"
            strSQL &= " ,T4.[ContactLastName] AS qEmployeeContactContactLastName, T4.[ContactEmail] AS qEmployeeContactContactEmail, T4.[ContactPosition] AS qEmployeeContactContactPosition"
            strSQL &= " ,TM1.[QuoteIsActive], TM1.[StageID], TM1.[ReferralID], TM1.[PaymentID], TM1.[TradingNameID], TM1.[qQuoteCustomerCompanyCompanyID] AS qQuoteCustomerCompanyCompanyID"
            strSQL &= " ,TM1.[qCustomerContactContactID] AS qCustomerContactContactID, TM1.[qEmployeeContactContactID] AS qEmployeeContactContactID, TM1.[QuoteHeader], TM1.[ParentID], TM1.[RevisionNo]"
            ' NOLOCK reads do not wait for writers' locks, so this query can see uncommitted
            ' changes.
            strSQL &= " FROM ((([qQuote] TM1 WITH (NOLOCK)"
            ' All three joins are INNER. A quote whose company row or either contact row is
            ' missing returns no rows at all. xContacts is joined twice, as T3 for the customer
            ' contact and T4 for the employee contact, which is why their columns are aliased
            ' apart.
            strSQL &= " INNER JOIN [xCompanies] T2 WITH (NOLOCK) ON T2.[CompanyID] = TM1.[qQuoteCustomerCompanyCompanyID])"
            strSQL &= " INNER JOIN [xContacts] T3 WITH (NOLOCK) ON T3.[ContactID] = TM1.[qCustomerContactContactID])"
            strSQL &= " INNER JOIN [xContacts] T4 WITH (NOLOCK) ON T4.[ContactID] = TM1.[qEmployeeContactContactID])"
            strSQL &= " WHERE TM1.[QuoteID] = @QuoteID"
            strSQL &= " ORDER BY TM1.[QuoteID]"

            'Connection and Adapter used for filling dataset.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Type is inferred from the Int64 value as BigInt, matching ParamQuoteID.
                    scCommand.Parameters.Add(New SqlParameter("@QuoteID", lngQuoteID))
                    ' CommandTimeout is in seconds.
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Fill the data set.
                        dsReturn = New DataSet
                        'Fill dataset.
                        sdaAdapter.Fill(dsReturn, "qQuote")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception

            ' The original exception is kept as InnerException, and its message is appended for
            ' display.
            Throw New ApplicationException("clsDbqQuote.GetQuoteByQuoteID: Error retrieving data from table ""qQuote"": " + ex.Message, ex)

        End Try

        Return dsReturn

    End Function


    ''' <summary>
    ''' Returns the revisions of a specific Quote from qQuote based on QuoteNo field.
    ''' </summary>
    ''' <param name="strQuoteNo">
    ''' The QuoteNo field in the qQuote table on which the query will be based.
    ''' </param>
    ''' <returns>
    ''' A DataSet containing table "qQuote" filled with data from the database.
    ''' </returns>
    Friend Shared Function GetQuoteRevisions(ByVal strQuoteNo As String) As DataSet

        'DataSet we will be filling and returning.
        Dim dsReturn As DataSet

        Try
            'SQL strings we will be using.
            Dim strSQL As String
            strSQL = "SELECT qQuote.[QuoteID], qQuote.[QuoteNo], qQuote.[RevisionNo], qQuote.[QuoteDateTime], qQuote.[RevisionIsActive], qQuoteItem.[QuoteTotalValue]"
            strSQL &= " FROM [qQuote]"
            ' The derived total is SUM(qty * price) per QuoteID. For example, items 2 x 150 and 1
            ' x 50 give 350. Because of the LEFT JOIN, a quote with no items still appears, with
            ' QuoteTotalValue NULL rather than 0.
            strSQL &= " LEFT JOIN (SELECT [QuoteID], SUM([QuoteItemQty] * [QuoteItemPrice]) AS [QuoteTotalValue] FROM [qQuoteItem] GROUP BY [QuoteID]) AS qQuoteItem ON qQuoteItem.[QuoteID] = qQuote.[QuoteID]"
            ' Only rows with QuoteIsActive=1 are listed. RevisionIsActive is returned but not
            ' filtered on, so inactive revisions appear alongside the active one.
            strSQL &= " WHERE qQuote.[QuoteIsActive]=1 AND qQuote.[QuoteNo]=@QuoteNo"
            ' In this ascending order, rows whose RevisionNo is NULL sort before numbered
            ' revisions.
            strSQL &= " ORDER BY qQuote.[RevisionNo]"

            'Connection and Adapter used for filling dataset.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' The parameter type is inferred from the String value (NVarChar), not taken
                    ' from ParamQuoteNo. A Nothing strQuoteNo leaves the parameter unsupplied, and
                    ' the query fails with an error that is wrapped below.
                    scCommand.Parameters.Add(New SqlParameter("@QuoteNo", strQuoteNo))
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Fill the data set.
                        dsReturn = New DataSet
                        'Fill dataset.
                        sdaAdapter.Fill(dsReturn, "qQuote")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuote.GetQuoteRevisions: Error retrieving data from table ""qQuote"": " + ex.Message, ex)

        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns the highest revision number for Quote from qQuote based on QuoteNo field.
    ''' </summary>
    ''' <param name="strQuoteNo">
    ''' The QuoteNo field in the qQuote table on which the query will be based.
    ''' </param>
    ''' <returns>
    '''  The highest revision number in the qQuote table based on QuoteNo field.
    ''' </returns>
    Friend Shared Function GetMaxRevisionNo(ByVal strQuoteNo As String) As Integer

        ' This default is returned when the query finds no revision.
        Dim returnValue As Integer = 0

        Try
            'SQL strings we will be using.
            Dim strSQL As String
            ' MAX over zero matching rows still returns one row holding NULL, so ExecuteScalar
            ' gives DBNull rather than Nothing, and the method returns 0. A result of 0 therefore
            ' covers both "no active rows for this QuoteNo" and "highest RevisionNo is 0".
            strSQL = "SELECT MAX(qQuote.[RevisionNo])"
            strSQL &= " FROM [qQuote]"
            strSQL &= " WHERE qQuote.[QuoteIsActive]=1 AND qQuote.[QuoteNo]=@QuoteNo"

            'Connection used for the query.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    'Execute the query


                    scCommand.Parameters.Add(New SqlParameter("@QuoteNo", strQuoteNo))
                    scCommand.CommandTimeout = 30

                    'Query result
                    Dim resultMaxCode As Object = scCommand.ExecuteScalar()

                    ' DBNull is the only "no value" case handled here; MAX always yields one row.
                    If resultMaxCode IsNot DBNull.Value Then
                        returnValue = clsGeneralMethods.ConvertToInteger(resultMaxCode.ToString)
                    End If

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuote.GetMaxRevisionNo: Error retrieving data from table ""qQuote"": " + ex.Message, ex)

        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Sets all the revisions of a specific Quote from qQuote based on QuoteNo field to inactive.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The sql connection we're using.
    ''' </param>
    ''' <param name="stTransaction">
    ''' The sql transaction we're using.
    ''' </param>
    ''' <param name="strQuoteNo">
    ''' The QuoteNo field in the qQuote table on which the query will be based.
    ''' </param>
    ''' <returns>
    ''' Always -1; errors are raised as exceptions.
    ''' </returns>
    Friend Shared Function DeactivateAllRevisions(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strQuoteNo As String) As Integer

        ' This value never changes, so the result carries no row count.
        Dim returnValue As Integer = -1

        Try
            'SQL strings we will be using.
            Dim strSQL As String
            strSQL = " UPDATE [qQuote]"
            ' Every revision of the QuoteNo is cleared, including the one the caller may want to
            ' keep current. Any revision that should stay active must be set again afterwards,
            ' inside the same transaction.
            strSQL &= " SET [RevisionIsActive]=0"
            strSQL &= " WHERE qQuote.[QuoteIsActive]=1 AND qQuote.[QuoteNo]=@QuoteNo"

            'Command used for the update.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' The QuoteNo is passed as a parameter and never concatenated into the SQL.
                scCommand.Parameters.Add(New SqlParameter("@QuoteNo", strQuoteNo))
                scCommand.CommandTimeout = 30

                ' The affected row count is discarded, so zero matching rows is not an error. The
                ' method returns -1 whatever happens.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuote.DeactivateAllRevisions: Error retrieving data from table ""qQuote"": " + ex.Message, ex)

        End Try

        Return returnValue

    End Function

#End Region


End Class
