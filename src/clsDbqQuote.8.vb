#Region " clsDbqQuote Class "

''' <summary>
''' Represents a strongly typed instance of a database query.
''' </summary>
Partial Friend NotInheritable Class clsDbqQuote

    ''' <summary>
    ''' Returns rows of [qQuote] filtered by the given parameters, one condition per parameter,
    ''' where the column is the parameter name without its '@'. String values are matched with LIKE
    ''' and all other values with =, and the conditions are joined with AND. With no parameters
    ''' there is no WHERE clause and every row of [qQuote] comes back.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbqQuote.clsDtqQuote

        Try

            Dim strSQL As String
            ' Holds one condition text per parameter, in the order the parameters were passed, and
            ' that order becomes the order of the AND terms.
            Dim lstWhere As New List(Of String)

            ' The column list is the same in every query string of this class. A column added to
            ' [qQuote] therefore appears in results only once it is added to each of these
            ' strings.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each prmParam As System.Data.SqlClient.SqlParameter In aspParams
                ' This check runs for every parameter before any connection is opened, so a bad
                ' name fails fast. The ApplicationException thrown here is caught by the outer
                ' Catch below and wrapped again, so callers see it as the InnerException of the
                ' general retrieval error.
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' TypeOf is False for a Value of Nothing or DBNull.Value, so those take the =
                ' branch and only a real String takes LIKE. For example, a String "Q10%" on
                ' @QuoteNo gives [QuoteNo] LIKE @QuoteNo and matches every quote number starting
                ' with Q10, because SQL Server honours % and _ as wildcards in the value.
                If TypeOf prmParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@QuoteNo" becomes the
                    ' column [QuoteNo]. The rest of the name must match a column of [qQuote], or
                    ' SQL Server rejects the query as having an invalid column.
                    lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                ' For @QuoteIsActive = True and @QuoteNo = "Q1%", the text becomes WHERE
                ' [QuoteIsActive] = @QuoteIsActive AND [QuoteNo] LIKE @QuoteNo. Every term must
                ' hold, and this method has no way to build an OR.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' g_strConnectionString is read on each call. The nested Using blocks dispose the
            ' adapter, command and connection even when Open or Fill throws, so an error leaves no
            ' connection open.
            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    ' Thirty seconds. A query that runs longer raises a SqlException, which the
                    ' outer Catch wraps like any other failure.
                    cmdSQL.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached to this command, so their
                    ' names and values line up with the names written into the WHERE text. ADO.NET
                    ' lets a parameter belong to only one parameter collection at a time, so each
                    ' call needs parameter objects that no other command's collection holds.
                    cmdSQL.Parameters.AddRange(aspParams)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        ' The result is created before Fill and returned through the function
                        ' name. If Fill throws, the exception leaves the method and no table is
                        ' returned.
                        GetDataTableLike = New clsDtqQuote
                        adpSQL.Fill(GetDataTableLike)
                    End Using
                End Using
                ' This line is reached only on success; on an error, the Using block's disposal
                ' closes the connection instead.
                cnSQL.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler below does not turn it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the original exception kept as InnerException
            ' and its message added to the text. This covers the '@' check above, a bad column
            ' name, a timeout and a lost connection.
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataTableLike, with strOrderBy added after the filter. strOrderBy is appended
    ''' verbatim after ORDER BY, so it must be a valid sort list such as "[QuoteNo] DESC". For Nothing
    ''' or a blank string ORDER BY is left out.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbqQuote.clsDtqQuote

        ' Beyond what the summary says, the filter follows the same rules as GetDataTableLike.
        ' Each parameter adds one AND term, String values use LIKE and others use =, and an empty
        ' parameter list adds no WHERE.
        Try

            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each prmParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                If TypeOf prmParam.Value Is String Then
                    lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY is appended only after the WHERE text is complete, so the clause order is
            ' valid for any number of parameters. With strOrderBy "[QuoteDateTime]" and one
            ' parameter @StageID, the query ends WHERE [StageID] = @StageID ORDER BY
            ' [QuoteDateTime].
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.AddRange(aspParams)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataTableLikeSort = New clsDtqQuote
                        adpSQL.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                cnSQL.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTable(ByVal lngQuoteID As Long) As clsDbqQuote.clsDtqQuote

        Try

            Dim strSQL As String

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID"

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Long value, which maps to
                    ' BigInt.
                    cmdSQL.Parameters.AddWithValue("@QuoteID", lngQuoteID)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataTable = New clsDtqQuote
                        adpSQL.Fill(GetDataTable)
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' This is the same ID lookup as GetDataTable, with strOrderBy appended verbatim after ORDER BY
    ''' unless it is Nothing, empty or whitespace. The sort orders only the rows that share the one
    ''' [QuoteID], so it changes the result only when several rows have that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngQuoteID As Long) As clsDbqQuote.clsDtqQuote

        Try

            Dim strSQL As String

            ' The order clause is built inline with If(), so the full text is fixed before the
            ' connection opens. A malformed sort list surfaces as a SqlException from Fill and is
            ' wrapped below.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.AddWithValue("@QuoteID", lngQuoteID)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataTableSort = New clsDtqQuote
                        adpSQL.Fill(GetDataTableSort)
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads every row of [qQuote], unfiltered and unsorted, into a new clsDsqQuote. A call to
    ''' GetDataSet() with no arguments resolves to this overload rather than the ParamArray one,
    ''' because Visual Basic prefers a method that needs no ParamArray expansion.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsqQuote

        Try

            Dim strSQL As String

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataSet = New clsDsqQuote
                        ' Fill with the source name "qQuote" puts the rows into the DataSet table
                        ' named qQuote and creates that table if the set has none by that name.
                        ' Changing this name sends the rows to a different table.
                        adpSQL.Fill(GetDataSet, "qQuote")
                    End Using
                End Using
                cnSQL.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataSet(), but strOrderBy is appended verbatim after ORDER BY. A call with
    ''' only a string argument resolves to this overload, not to the ParamArray form further down.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqQuote

        Try

            Dim strSQL As String

            ' IsNullOrWhiteSpace treats a string of only spaces as blank, so "   " gives no ORDER
            ' BY rather than an incomplete clause.
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataSetSort = New clsDsqQuote
                        adpSQL.Fill(GetDataSetSort, "qQuote")
                    End Using
                End Using
                cnSQL.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters [qQuote] by equality only: unlike the Like methods, String values also use =. A
    ''' value "Q1%" therefore matches only a quote number that is literally Q1%. Column names come
    ''' from parameter names as in GetDataTableLike, and an empty parameter list gives no WHERE and
    ''' returns all rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqQuote

        Try

            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each prmParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' Every parameter gets an = condition, whatever the type of its Value.
                lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.AddRange(aspParams)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataSet = New clsDsqQuote
                        adpSQL.Fill(GetDataSet, "qQuote")
                    End Using
                End Using
                cnSQL.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the equality-only filter of the parameter form of GetDataSet, then the optional
    ''' ORDER BY after the WHERE text. A call with a string and a Long resolves to the ID overload
    ''' below instead, since a Long cannot convert to SqlParameter.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqQuote

        Try

            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each prmParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.AddRange(aspParams)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataSetSort = New clsDsqQuote
                        adpSQL.Fill(GetDataSetSort, "qQuote")
                    End Using
                End Using
                cnSQL.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLike. It builds the same AND-joined filter, with LIKE for
    ''' String values and = for all others, and fills the rows into the qQuote table of a new
    ''' clsDsqQuote.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqQuote

        Try

            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each prmParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                If TypeOf prmParam.Value Is String Then
                    lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.AddRange(aspParams)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataSetLike = New clsDsqQuote
                        adpSQL.Fill(GetDataSetLike, "qQuote")
                    End Using
                End Using
                cnSQL.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filter with an optional sort. The WHERE text is finished before ORDER BY
    ''' is appended, so the clause order stays valid for any number of parameters, including none.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqQuote

        Try

            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            For Each prmParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                If TypeOf prmParam.Value Is String Then
                    lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.AddRange(aspParams)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataSetLikeSort = New clsDsqQuote
                        adpSQL.Fill(GetDataSetLikeSort, "qQuote")
                    End Using
                End Using
                cnSQL.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataSet(ByVal lngQuoteID As Long) As clsDsqQuote

        Try

            Dim strSQL As String

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID"

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.AddWithValue("@QuoteID", lngQuoteID)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataSet = New clsDsqQuote
                        adpSQL.Fill(GetDataSet, "qQuote")
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Single-ID DataSet lookup with the optional ORDER BY. A call with a string and a Long
    ''' resolves here, not to the ParamArray GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngQuoteID As Long) As clsDsqQuote

        Try

            Dim strSQL As String

            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cnSQL As New SqlClient.SqlConnection(g_strConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.AddWithValue("@QuoteID", lngQuoteID)
                    Using adpSQL As New SqlClient.SqlDataAdapter(cmdSQL)
                        GetDataSetSort = New clsDsqQuote
                        adpSQL.Fill(GetDataSetSort, "qQuote")
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & ex.Message, ex)
        End Try

    End Function

End Class

#End Region
