Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuote

#Region " Fill Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote" where any condition may be specified
    ''' through passing a list of SqlParameter objects.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="aspParams">Array of paramaters which will make up the WHERE clause of the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' Every failure in this block, the missing "@" check included, reaches the caller as an
        ' ApplicationException whose InnerException is the original error. Rows are added to the
        ' dataset's "qQuote" table, which is created if missing. Rows already in it are kept, so
        ' filling twice duplicates them unless that table has a primary key.
        Try
            ' Declare variable(s)
            Dim lstrWhereConditions As New List(Of String)
            ' The column list below is repeated word for word in every overload of this class. A
            ' column added, removed or renamed in one must be changed in all, or datasets filled
            ' by different overloads end up with different columns.
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Go through the items in the array adding each parameter name to the
            ' the WHERE expression
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name doubles as the column name, so it must be "@" followed by
                ' the exact column name: "@StageID" filters on [StageID]. A name that is not a
                ' column of qQuote is only rejected by the server when the query runs. A parameter
                ' created without any name fails this test too.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the general handler at the end catches it
                    ' and wraps it again. The caller finds this message in the InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name. A value of DBNull.Value matches no
                ' rows, because "=" is never true against NULL under default server settings.
                lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Check if there were any parameters added. If so, append them to the 
            ' statement
            If lstrWhereConditions.Count > 0 Then
                ' With no parameters the WHERE is left off and the whole table is loaded. Two
                ' parameters @QuoteIsActive and @StageID give " WHERE [QuoteIsActive] =
                ' @QuoteIsActive AND [StageID] = @StageID". Conditions are only ever combined with
                ' AND. The same SqlParameter objects are then added to the command. A SqlParameter
                ' can belong to only one command's collection, so a caller needs new objects for
                ' each call rather than ones already passed in.
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' Connect to the database
            Using cnDb As New SqlConnection(g_strConnectionString)

                ' Open connection
                cnDb.Open()

                ' Build and setup command
                Using cmdDb As New SqlCommand(strSQL, cnDb)

                    ' Apply a timeout
                    cmdDb.CommandTimeout = 30

                    ' Apply parameters
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Create the adapter
                    Using adptrDb As New SqlDataAdapter(cmdDb)

                        ' Fill the data
                        adptrDb.Fill(dsDataSet, "qQuote")

                    End Using
                End Using

                ' Close connection
                cnDb.Close()
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            ' The original exception, with details such as a SqlException's error number, is only
            ' reachable through InnerException.
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote" where any condition may be specified
    ''' through passing a list of SqlParameter objects.  Sort the object before filling
    ''' the dataset
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Order in which the objects are to be sorted</param>
    ''' <param name="aspParams">Array of paramaters which will make up the WHERE clause of the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Filters exactly as the parameter overload of Fill and adds an ORDER BY from
        ' BuildOrderBy. An invalid sort string throws before any connection is opened.
        Try
            ' Declare variable(s)
            Dim lstrWhereConditions As New List(Of String)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Go through the items in the array adding each parameter name to the
            ' the WHERE expression
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same naming rule as in Fill: the parameter name without "@" is the column name.
                lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Check if there were any parameters added. If so, append them to the 
            ' statement
            If lstrWhereConditions.Count > 0 Then
                ' The WHERE clause has to be appended before the ORDER BY, because SQL accepts
                ' them only in that order.
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' Add the sorting
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            ' Connect to the database
            Using cnDb As New SqlConnection(g_strConnectionString)

                ' Open connection
                cnDb.Open()

                ' Build and setup command
                Using cmdDb As New SqlCommand(strSQL, cnDb)

                    ' Apply a timeout
                    cmdDb.CommandTimeout = 30

                    ' Apply parameters
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Create the adapter
                    Using adptrDb As New SqlDataAdapter(cmdDb)

                        ' Fill the data
                        adptrDb.Fill(dsDataSet, "qQuote")

                    End Using
                End Using

                ' Close connection
                cnDb.Close()
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote" where any condition may be specified
    ''' through passing a list of SqlParameter objects.
    ''' 
    ''' Use this one to allow for LIKE queries instead of direct ones. Percent signs
    ''' are not added for you. For example, to find all records ending in a capital B,
    ''' pass an SqlParameter as follows: New SqlParameter("@Value", "%B")
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="aspParams">Array of paramaters which will make up the WHERE clause of the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' Each parameter is matched with LIKE when its value is a String and with "=" otherwise.
        ' No wildcards are added, so a string without "%" matches only whole values. "_" and "["
        ' in the value are still pattern characters, so a literal value containing them can match
        ' other rows as well.
        Try
            ' Declare variable(s)
            Dim lstrWhereConditions As New List(Of String)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Go through the items in the array adding each parameter name to the
            ' the WHERE expression
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Check if this is a string
                If TypeOf spParam.Value Is String Then
                    ' For example a parameter @QuoteNo with value "%B" gives "[QuoteNo] LIKE
                    ' @QuoteNo" and matches values ending in B. The String test is false for
                    ' Nothing, DBNull.Value and Char values, so those take the "=" branch even in
                    ' this method.
                    lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates and booleans compare exactly, as in Fill.
                    lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Check if there were any parameters added. If so, append them to the 
            ' statement
            If lstrWhereConditions.Count > 0 Then
                ' Mixed conditions are still combined with AND, for example "[QuoteDescription]
                ' LIKE @QuoteDescription AND [StageID] = @StageID".
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' Connect to the database
            Using cnDb As New SqlConnection(g_strConnectionString)

                ' Open connection
                cnDb.Open()

                ' Build and setup command
                Using cmdDb As New SqlCommand(strSQL, cnDb)

                    ' Apply a timeout
                    cmdDb.CommandTimeout = 30

                    ' Apply parameters
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Create the adapter
                    Using adptrDb As New SqlDataAdapter(cmdDb)

                        ' Fill the data
                        adptrDb.Fill(dsDataSet, "qQuote")

                    End Using
                End Using

                ' Close connection
                cnDb.Close()
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote" where any condition may be specified
    ''' through passing a list of SqlParameter objects.  Sort the object before filling
    ''' the dataset
    ''' 
    ''' Use this one to allow for LIKE queries instead of direct ones. Percent signs
    ''' are not added for you. For example, to find all records ending in a capital B
    ''' sorted by Value2 descending then Value4 ascending, pass an SqlParameter as 
    ''' follows: New SqlParameter("@Value", "%B")
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Order in which the objects are to be sorted</param>
    ''' <param name="aspParams">Array of paramaters which will make up the WHERE clause of the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Combines FillLike's per-parameter choice between LIKE and "=" with BuildOrderBy's sort.
        ' The sort string is parsed before any connection is opened, so an invalid one fails
        ' without touching the database.
        Try
            ' Declare variable(s)
            Dim lstrWhereConditions As New List(Of String)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Go through the items in the array adding each parameter name to the
            ' the WHERE expression
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Check if this is a string
                If TypeOf spParam.Value Is String Then
                    ' String values use LIKE with the caller's own wildcards, as in FillLike.
                    lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Check if there were any parameters added. If so, append them to the 
            ' statement
            If lstrWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' Add the sorting
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            ' Connect to the database
            Using cnDb As New SqlConnection(g_strConnectionString)

                ' Open connection
                cnDb.Open()

                ' Build and setup command
                Using cmdDb As New SqlCommand(strSQL, cnDb)

                    ' Apply a timeout
                    cmdDb.CommandTimeout = 30

                    ' Apply parameters
                    cmdDb.Parameters.AddRange(aspParams)

                    ' Create the adapter
                    Using adptrDb As New SqlDataAdapter(cmdDb)

                        ' Fill the data
                        adptrDb.Fill(dsDataSet, "qQuote")

                    End Using
                End Using

                ' Close connection
                cnDb.Close()
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset with information from the table:
    ''' "qQuote" based on the primary key.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="lngQuoteID">Primary key value of the record to return</param>
    ''' <remarks>
    ''' An ApplicationException is thrown if an error occurs.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngQuoteID As Long)

        ' When no quote has this ID, no row is added and no error is raised. AddWithValue types
        ' the Long as a bigint parameter.
        Try
            ' Declare variable(s)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID"

            ' Connect to the database
            Using cnDb As New SqlConnection(g_strConnectionString)

                ' Open connection
                cnDb.Open()

                ' Build and setup command
                Using cmdDb As New SqlCommand(strSQL, cnDb)

                    ' Apply a timeout
                    cmdDb.CommandTimeout = 30

                    ' Apply parameters
                    cmdDb.Parameters.AddWithValue("@QuoteID", lngQuoteID)

                    ' Create the adapter
                    Using adptrDb As New SqlDataAdapter(cmdDb)

                        ' Fill the data
                        adptrDb.Fill(dsDataSet, "qQuote")

                    End Using
                End Using

                ' Close connection
                cnDb.Close()
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset with information from the table:
    ''' "qQuote" based on the primary key.  Sort the object before filling
    ''' the dataset
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="lngQuoteID">Primary key value of the record to return</param>
    ''' <param name="strOrderBy">Ordery in which the records should be sorted</param>
    ''' <remarks>
    ''' An ApplicationException is thrown if an error occurs.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngQuoteID As Long)

        ' The sort string is still parsed here, and an invalid one still throws, even though it
        ' only orders the rows that share this one QuoteID.
        Try
            ' Declare variable(s)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID ORDER BY " & BuildOrderBy(strOrderBy)

            ' Connect to the database
            Using cnDb As New SqlConnection(g_strConnectionString)

                ' Open connection
                cnDb.Open()

                ' Build and setup command
                Using cmdDb As New SqlCommand(strSQL, cnDb)

                    ' Apply a timeout
                    cmdDb.CommandTimeout = 30

                    ' Apply parameters
                    cmdDb.Parameters.AddWithValue("@QuoteID", lngQuoteID)

                    ' Create the adapter
                    Using adptrDb As New SqlDataAdapter(cmdDb)

                        ' Fill the data
                        adptrDb.Fill(dsDataSet, "qQuote")

                    End Using
                End Using

                ' Close connection
                cnDb.Close()
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote". Use this one to pass in a
    ''' connection object. Helpful for working with transactions.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">SqlConnection to use for the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' The connection belongs to the caller and is neither closed nor disposed here. The data
        ' adapter opens it if it is closed and closes it again afterwards, and an open connection
        ' is left open. No filter is applied, so the whole table is loaded.
        Try

            ' Declare variable(s)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Build and setup command
            Using cmdDb As New SqlCommand(strSQL, scConnection)

                ' Apply a timeout
                cmdDb.CommandTimeout = 30
                ' Create the adapter
                Using adptrDb As New SqlDataAdapter(cmdDb)

                    ' Fill the data
                    adptrDb.Fill(dsDataSet, "qQuote")

                End Using
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote". Use this one to pass in a
    ''' connection object. Helpful for working with transactions. Sort the object before filling
    ''' the dataset
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Order in which the objects are to be sorted</param>
    ''' <param name="scConnection">SqlConnection to use for the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' Uses the caller's connection as in the overload above. The sort string is parsed before
        ' the command is created, so an invalid one fails without the connection being used.
        Try

            ' Declare variable(s)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] ORDER BY " & BuildOrderBy(strOrderBy)

            ' Build and setup command
            Using cmdDb As New SqlCommand(strSQL, scConnection)

                ' Apply a timeout
                cmdDb.CommandTimeout = 30

                ' Create the adapter
                Using adptrDb As New SqlDataAdapter(cmdDb)

                    ' Fill the data
                    adptrDb.Fill(dsDataSet, "qQuote")

                End Using
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote" where any condition may be specified
    ''' through passing a list of SqlParameter objects. Use this one to pass in a
    ''' connection object. Helpful for working with transactions.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">SqlConnection to use for the query</param>
    ''' <param name="aspParams">Array of paramaters which will make up the WHERE clause of the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Filters as the parameter overload of Fill, but runs on the caller's connection, which is
        ' left in the state it was passed in.
        Try

            ' Declare variable(s)
            Dim lstrWhereConditions As New List(Of String)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Go through the items in the array adding each parameter name to the
            ' the WHERE expression
            For Each spParam As SqlParameter In aspParams
                ' The parameter name without "@" must be a column of qQuote, as in Fill.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Check if there were any parameters added. If so, append them to the 
            ' statement
            If lstrWhereConditions.Count > 0 Then
                ' With no parameters this loads the whole table through the caller's connection.
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' Build and setup command
            Using cmdDb As New SqlCommand(strSQL, scConnection)

                ' Apply a timeout
                cmdDb.CommandTimeout = 30

                ' Apply parameters
                cmdDb.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using adptrDb As New SqlDataAdapter(cmdDb)

                    ' Fill the data
                    adptrDb.Fill(dsDataSet, "qQuote")

                End Using
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote" where any condition may be specified
    ''' through passing a list of SqlParameter objects. Use this one to pass in a
    ''' connection object. Helpful for working with transactions. Sort the object before filling
    ''' the dataset
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Order in which the objects are to be sorted</param>
    ''' <param name="scConnection">SqlConnection to use for the query</param>
    ''' <param name="aspParams">Array of paramaters which will make up the WHERE clause of the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Parameter filtering as in Fill and sorting as in FillSort, on the caller's connection.
        ' Both the "@" check and the sort string are validated before the command touches the
        ' connection.
        Try

            ' Declare variable(s)
            Dim lstrWhereConditions As New List(Of String)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Go through the items in the array adding each parameter name to the
            ' the WHERE expression
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Check if there were any parameters added. If so, append them to the 
            ' statement
            If lstrWhereConditions.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY that is appended next.
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' Add the sorting
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            ' Build and setup command
            Using cmdDb As New SqlCommand(strSQL, scConnection)

                ' Apply a timeout
                cmdDb.CommandTimeout = 30

                ' Apply parameters
                cmdDb.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using adptrDb As New SqlDataAdapter(cmdDb)

                    ' Fill the data
                    adptrDb.Fill(dsDataSet, "qQuote")

                End Using
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote" where any condition may be specified
    ''' through passing a list of SqlParameter objects. Use this one to pass in a
    ''' connection object. Helpful for working with transactions.
    ''' 
    ''' Use this one to allow for LIKE queries instead of direct ones. Percent signs
    ''' are not added for you. For example, to find all records ending in a capital B,
    ''' pass an SqlParameter as follows: New SqlParameter("@Value", "%B")
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">SqlConnection to use for the query</param>
    ''' <param name="aspParams">Array of paramaters which will make up the WHERE clause of the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE matching as in FillLike, on the caller's connection. Wildcards are not added, and
        ' only String values use LIKE.
        Try

            ' Declare variable(s)
            Dim lstrWhereConditions As New List(Of String)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Go through the items in the array adding each parameter name to the
            ' the WHERE expression
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Check if this is a string
                If TypeOf spParam.Value Is String Then
                    ' A Nothing or DBNull.Value value is not a String and falls to the "=" branch,
                    ' which matches no rows.
                    lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Check if there were any parameters added. If so, append them to the 
            ' statement
            If lstrWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' Build and setup command
            Using cmdDb As New SqlCommand(strSQL, scConnection)

                ' Apply a timeout
                cmdDb.CommandTimeout = 30

                ' Apply parameters
                cmdDb.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using adptrDb As New SqlDataAdapter(cmdDb)

                    ' Fill the data
                    adptrDb.Fill(dsDataSet, "qQuote")

                End Using
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset in its entirety with the 
    ''' information contained in the table: "qQuote" where any condition may be specified
    ''' through passing a list of SqlParameter objects. Use this one to pass in a
    ''' connection object. Helpful for working with transactions. Sort the object before filling
    ''' the dataset
    '''
    ''' Use this one to allow for LIKE queries instead of direct ones. Percent signs
    ''' are not added for you. For example, to find all records ending in a capital B
    ''' sorted by Value2 descending then Value4 ascending, pass an SqlParameter as 
    ''' follows: New SqlParameter("@Value", "%B")
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Order in which the objects are to be sorted</param>
    ''' <param name="scConnection">SqlConnection to use for the query</param>
    ''' <param name="aspParams">Array of paramaters which will make up the WHERE clause of the query</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE matching as in FillLike and sorting as in FillSort, on the caller's connection,
        ' which is left in the state it was passed in.
        Try

            ' Declare variable(s)
            Dim lstrWhereConditions As New List(Of String)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

            ' Go through the items in the array adding each parameter name to the
            ' the WHERE expression
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Check if this is a string
                If TypeOf spParam.Value Is String Then
                    lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Check if there were any parameters added. If so, append them to the 
            ' statement
            If lstrWhereConditions.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY that is appended next.
                strSQL &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' Add the sorting
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            ' Build and setup command
            Using cmdDb As New SqlCommand(strSQL, scConnection)

                ' Apply a timeout
                cmdDb.CommandTimeout = 30

                ' Apply parameters
                cmdDb.Parameters.AddRange(aspParams)

                ' Create the adapter
                Using adptrDb As New SqlDataAdapter(cmdDb)

                    ' Fill the data
                    adptrDb.Fill(dsDataSet, "qQuote")

                End Using
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides the ability to load a dataset with information from the table:
    ''' "qQuote" based on the primary key. Use this one to pass in a
    ''' connection object. Helpful for working with transactions.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">SqlConnection to use for the query</param>
    ''' <param name="lngQuoteID">Primary key value of the record to return</param>
    ''' <remarks>
    ''' An ApplicationException is thrown if an error occurs.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngQuoteID As Long)

        ' Looks up one QuoteID on the caller's connection. When nothing matches, no row is added
        ' and no error is raised.
        Try
            ' Declare variable(s)
            Dim strSQL As String

            ' Build the SQL statement
            strSQL = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID"

            ' Build and setup command
            Using cmdDb As New SqlCommand(strSQL, scConnection)

                ' Apply a timeout
                cmdDb.CommandTimeout = 30

                ' Apply parameters
                cmdDb.Parameters.AddWithValue("@QuoteID", lngQuoteID)

                ' Create the adapter
                Using adptrDb As New SqlDataAdapter(cmdDb)

                    ' Fill the data
                    adptrDb.Fill(dsDataSet, "qQuote")

                End Using
            End Using

        Catch xExc As Threading.ThreadAbortException

            ' Duh, this often happens because of redirects and such... maybe a bad idea to
            ' encapsulate all exceptions from this kind.
            Throw

        Catch xExc As Exception
            Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & xExc.Message, xExc)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Builds the ORDER BY list from a comma separated list of column names, each
    ''' optionally followed by ASC or DESC. Column names are emitted as bracketed
    ''' identifiers.
    ''' </summary>
    ''' <param name="strOrderBy">Order in which the objects are to be sorted</param>
    ''' -----------------------------------------------------------------------------
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' Each comma separated term becomes one bracketed column name, optionally followed by ASC
        ' or DESC, so the sort text can add nothing to the statement but column names and
        ' directions. For example "QuoteNo desc, [Quote]]X] ASC" becomes "[QuoteNo] DESC,
        ' [Quote]]X] ASC".
        Dim lstrTerms As New List(Of String)
        ' A Nothing sort string throws here, and the calling method wraps that in its
        ' ApplicationException. The split ignores brackets, so a bracketed name containing a comma
        ' is cut into two separate terms.
        For Each strTerm As String In strOrderBy.Split(","c)
            Dim strColumn As String = strTerm.Trim()
            Dim strDirection As String = String.Empty
            ' Only the last word is tested as a direction, so a column name with spaces keeps
            ' them: "Quote No DESC" gives "[Quote No] DESC". A lone "DESC" has no whitespace and
            ' is taken as a column name.
            Dim intSpace As Integer = strColumn.LastIndexOfAny(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf})
            If intSpace > 0 Then
                Dim strWord As String = strColumn.Substring(intSpace + 1)
                ' The test ignores case and the direction is written back in upper case. Any other
                ' last word stays part of the column name, so "QuoteNo DOWN" sorts on a column
                ' called "QuoteNo DOWN", and the query fails when it runs unless such a column
                ' exists.
                If String.Equals(strWord, "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(strWord, "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " " & strWord.ToUpperInvariant()
                    ' Trimming again means "QuoteNo    DESC", with several spaces, leaves
                    ' "QuoteNo" and not a name with trailing spaces.
                    strColumn = strColumn.Substring(0, intSpace).Trim()
                End If
            End If
            ' A name the caller already bracketed is unwrapped and its doubled "]]" reduced to
            ' "]", so the escaping below does not bracket or double it a second time. "[]" unwraps
            ' to an empty name and is rejected below.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2).Replace("]]", "]")
            End If
            ' Rejects an empty term. That covers an empty or all-space sort string, a leading,
            ' trailing or doubled comma, and "[]". The message quotes the whole sort string, not
            ' the single bad term.
            If strColumn.Length = 0 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Doubling every "]" keeps a name containing "]" inside one identifier: a column "A]B"
            ' becomes "[A]]B]".
            lstrTerms.Add("[" & strColumn.Replace("]", "]]") & "]" & strDirection)
        Next
        ' Terms keep the caller's order, so the first term is the primary sort key.
        Return Join(lstrTerms.ToArray(), ", ")
    End Function

#End Region

End Class
