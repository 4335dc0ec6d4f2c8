Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuote
	''' <summary>
	''' Retrieves records from the qQuote table using an ORDER BY clause passed in <paramref name="strOrderBy"/>,
	''' and returns the results in a <see cref="clsDbqQuote.clsDtqQuote"/> object
	''' with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <returns>clsDbqQuote.clsDtqQuote object</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteID As Long) As clsDbqQuote.clsDtqQuote
		Try
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID ORDER BY " + BuildQuoteOrderBy(strOrderBy)

			' When the connection has a pending local transaction, SqlClient requires the command
			' to carry it, so stTransaction must be that transaction. Nothing works only when no
			' transaction is pending.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' The value is in seconds. 30 is also SqlCommand's own default, and 0 would mean
				' no limit.
				cmdCommand.CommandTimeout = 30
				' Only rows with this QuoteID are returned, and the ORDER BY sorts within them.
				' The Long is sent as a bigint parameter.
				cmdCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dtTable As New clsDbqQuote.clsDtqQuote
					' Fill opens a closed connection and closes it again afterwards, and leaves an
					' open connection open. An unknown ID yields an empty table, not Nothing or an
					' error.
					adaAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort is not turned into a data retrieval error by
			' the catch below.
			Throw

		Catch excError As Exception
			' Every other failure, including an invalid ORDER BY clause, reaches callers as
			' ApplicationException, with the original error kept as InnerException.
			Throw New ApplicationException("clsDbqQuote.GetDataTable: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieves all records from the qQuote table 
	''' and returns the results in a <see cref="clsDsqQuote"/> object
	''' with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqQuote
		Try
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					' Rows go into the DataSet table named "qQuote". Fill creates that table if
					' the DataSet has none.
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieves all records from the qQuote table using an ORDER BY clause passed in <paramref name="strOrderBy"/>,
	''' and returns the results in a <see cref="clsDsqQuote"/> object
	''' with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqQuote
		Try
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] ORDER BY " + BuildQuoteOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function


	''' <summary>
	''' Builds a WHERE clause from the values provided in the <paramref name="aspParams"/> array, 
	''' retrieves records from the qQuote table
	''' that use that WHERE clause, and returns the results
	''' in a <see cref="clsDsqQuote"/> object with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <param name="aspParams">Array of SqlParameter objects</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuote
		Try
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

			For Each spParam As SqlParameter In aspParams
				' This check runs before any SQL is built. Because it sits inside the Try, the
				' error reaches the caller wrapped in ApplicationException.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The parameter name without its "@" is used as the column name, so names must
				' match qQuote columns. Example: "@StageID" gives "[StageID] = @StageID", and
				' several parameters are joined with AND. Trim removes every "@" at both ends of
				' the name.
				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' With no parameters there is no WHERE clause and every row is returned. A DBNull
			' value gives "= NULL", which matches no rows while ANSI_NULLS is on.
			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' A SqlParameter can belong to only one parameter collection. Passing the same
				' parameter object to a second call throws, so build new parameters for each call.
				cmdCommand.Parameters.AddRange(aspParams)

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Builds a WHERE clause from the values provided in the <paramref name="aspParams"/> array, 
	''' retrieves records from the qQuote table 
	''' that use that WHERE clause and uses an ORDER BY clause passed in <paramref name="strOrderBy"/>, 
	''' and returns the results in a <see cref="clsDsqQuote"/> object with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <param name="aspParams">Array of SqlParameter objects</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuote
		Try
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

			' The ORDER BY must come after the WHERE clause. Invalid sort terms throw here, before
			' any command is created.
			strSQL &= " ORDER BY " + BuildQuoteOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	'''  Builds a WHERE clause from the values provided in the <paramref name="aspParams"/> array,
	'''  performing a LIKE comparator for any string values, retrieves records from the qQuote table
	'''  that use that WHERE clause, and returns the results with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <param name="aspParams">Array of SqlParameter objects</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuote
		Try
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException(
				 "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only values of type String get LIKE, and the caller supplies any wildcards.
				' Example: "@QuoteNo" set to "Q12%" gives "[QuoteNo] LIKE @QuoteNo" and matches
				' numbers starting with Q12. A literal % or _ in the value also acts as a
				' wildcard, and a value with no wildcard behaves much like equality. Numbers,
				' dates, booleans and DBNull use "=".
				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	'''  Builds a WHERE clause from the values provided in the <paramref name="aspParams"/> array, 
	'''  performing a LIKE comparator for any string values, retrieves records from the qQuote table
	'''  that use that WHERE clause and uses an ORDER BY clause passed in <paramref name="strOrderBy"/>,
	'''  and returns the results in a <see cref="clsDsqQuote"/> object with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <param name="aspParams">Array of SqlParameter objects</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuote
		Try
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException(
				 "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

			strSQL &= " ORDER BY " + BuildQuoteOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieves records from the qQuote table with the specified parameters
	''' and returns the results in a <see cref="clsDsqQuote"/> object
	''' with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteID As Long) As clsDsqQuote
		Try
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetDataSet: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieves records from the qQuote table with the specified parameters
	''' and returns the results in a <see cref="clsDsqQuote"/> object
	''' with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteID As Long) As clsDsqQuote
		Try
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] WHERE [QuoteID] = @QuoteID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' An unknown ID yields an empty qQuote table rather than an error.
				cmdCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetRecord: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Builds a WHERE clause from the values provided in the <paramref name="aspParams"/> array,
	''' retrieves records from the qQuote table
	''' that use that WHERE clause, and returns the results
	''' in a <see cref="clsDsqQuote"/> object with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <param name="aspParams">Array of SqlParameter objects</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuote
		Try
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetRecord: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	'''  Builds a WHERE clause from the values provided in the <paramref name="aspParams"/> array,
	'''  performing a LIKE comparator for any string values, retrieves records from the qQuote table
	'''  that use that WHERE clause, and returns the results with an optional <see cref="SqlTransaction"/> object.
	''' </summary>
	''' <param name="scConnection">SqlConnection object</param>
	''' <param name="stTransaction">Optional SqlTransaction object</param>
	''' <param name="aspParams">Array of SqlParameter objects</param>
	''' <returns>clsDsqQuote object</returns>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuote
		Try
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException(
				 "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' As in GetDataSetLike, only String values are compared with LIKE, and the
					' caller's value holds any wildcards.
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adaAdapter As New SqlDataAdapter(cmdCommand)
					Dim dsDataSet As New clsDsqQuote
					adaAdapter.Fill(dsDataSet, "qQuote")
					Return dsDataSet
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.GetRecord: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Fills an existing <see cref="DataSet"/> object with all records
	''' from the qQuote table.
	''' </summary>
	''' <param name="dsDataSet">A <see cref="DataSet"/> object</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote]"

			' This opens its own connection from g_strConnectionString, outside any caller's
			' transaction. It cannot see uncommitted changes made on another connection and may
			' wait on rows that connection has locked.
			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30

					Using adaAdapter As New SqlDataAdapter(cmdCommand)
						' Filling a DataSet that already holds qQuote rows adds them again, unless
						' the table has a primary key. In that case rows with matching keys are
						' refreshed instead.
						adaAdapter.Fill(dsDataSet, "qQuote")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Fills an existing <see cref="DataSet"/> object with all records
	''' from the qQuote table using an ORDER BY clause.
	''' </summary>
	''' <param name="dsDataSet">A <see cref="DataSet"/> object</param>
	''' <param name="strOrderBy">ORDER BY clause</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			Dim strSQL As String = "SELECT [QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive] FROM [qQuote] ORDER BY " + BuildQuoteOrderBy(strOrderBy)

			' This uses a separate connection, as Fill does, so the same transaction visibility
			' applies.
			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30

					Using adaAdapter As New SqlDataAdapter(cmdCommand)
						' Refilling the same DataSet adds duplicate rows unless the table has a
						' primary key.
						adaAdapter.Fill(dsDataSet, "qQuote")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw

		Catch excError As Exception
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & _
			 excError.Message, excError)
		End Try
	End Sub

	''' <summary>
	''' Rebuilds an ORDER BY clause from the columns of the qQuote table,
	''' each optionally followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <returns>ORDER BY clause with bracketed column names</returns>
	Private Shared Function BuildQuoteOrderBy(ByVal strOrderBy As String) As String
		' Whitelist of sortable columns, kept in the same order as the SELECT lists. Ordinal terms
		' are bounded by its length (27), so a column added to the SELECT lists must also be added
		' here, at the same position, to be sortable by name or by number.
		Dim astrColumns As String() = {"QuoteID", "QuoteNo", "QuoteDescription", "QuoteDateTime", "QuoteColourLetterHead", "QuotePrintTermsConditions", "QuoteIsVerbal", "QuoteGST", "QuoteFreight", "QuoteProfIndemnity", "QuoteCurrencyVariation", "QuoteLostTo", "qQuoteCustomerCompanyCompanyID", "qCustomerContactContactID", "qEmployeeContactContactID", "QuoteIsActive", "StageID", "ReferralID", "PaymentID", "TradingNameID", "QuoteEstConversionDate", "QuoteEstSuccessRate", "QuoteActConversionDate", "QuoteHeader", "ParentID", "RevisionNo", "RevisionIsActive"}
		Dim lstTerms As New List(Of String)

		' Each comma-separated term must hold one column or ordinal and an optional direction. An
		' empty string, a doubled or trailing comma, or a term of three words gives zero or more
		' than two parts and throws. A Nothing argument fails on Split. In the callers either
		' error reaches the caller wrapped in ApplicationException.
		For Each strTerm As String In strOrderBy.Split(","c)
			' Tabs and line breaks count as separators, so "QuoteNo" followed by a tab and "desc"
			' is read like "QuoteNo DESC".
			Dim astrParts As String() = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

			Dim strColumn As String = astrParts(0)
			Dim strTermSQL As String
			Dim intOrdinal As Integer

			' Ordinals 1 to 27 are passed through as numbers and sort by that SELECT position.
			' Numbers outside that range, such as 0, -1 or 28, fall to the name lookup and throw
			' there, since no listed column is named by a number.
			If Integer.TryParse(strColumn, intOrdinal) AndAlso intOrdinal >= 1 AndAlso intOrdinal <= astrColumns.Length Then
				strTermSQL = intOrdinal.ToString()
			Else
				' Only the prefixes "[qQuote]." (9 characters) and "qQuote." (7 characters) are
				' removed. Any other prefix, such as a table alias, stays on the name and fails
				' the lookup.
				If strColumn.StartsWith("[qQuote].", StringComparison.OrdinalIgnoreCase) Then
					strColumn = strColumn.Substring(9)
				ElseIf strColumn.StartsWith("qQuote.", StringComparison.OrdinalIgnoreCase) Then
					strColumn = strColumn.Substring(7)
				End If
				' Brackets are removed so the name can be matched and then bracketed once. A lone
				' "[]" is not stripped, and fails the lookup.
				If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then strColumn = strColumn.Substring(1, strColumn.Length - 2)

				Dim strName As String = strColumn
				' The match ignores case, and the spelling from the list is what goes into the
				' SQL, so only listed names or in-range ordinals reach the query text. Example:
				' "qQuote.[QuoteDateTime] desc, 2" becomes "[QuoteDateTime] DESC, 2".
				Dim strMatch As String = Array.Find(astrColumns, Function(s) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase))
				If strMatch Is Nothing Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
				strTermSQL = "[" & strMatch & "]"
			End If

			If astrParts.Length = 2 Then
				' Direction is case-insensitive and is written in upper case. Anything other than
				' ASC or DESC, such as a COLLATE or NULLS clause, throws.
				Dim strDirection As String = astrParts(1).ToUpperInvariant()
				If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
				strTermSQL &= " " & strDirection
			End If

			lstTerms.Add(strTermSQL)
		Next

		' Terms are rejoined in the caller's order, which sets the sort priority.
		Return String.Join(", ", lstTerms)
	End Function

End Class
