Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Globalization

Partial Friend NotInheritable Class clsDbqQuote

	''' <summary>
	''' Fill a typed data set.
	''' </summary>
	''' <param name="dsDataSet">A typed data set to fill.</param>
	''' <param name="strOrderBy">An order by clause - not allow user input!</param>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="lngQuoteID">Field QuoteID: unique indentifier for each record in the database.</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngQuoteID As Long)
		Try
			Dim strSQL As String = "SELECT " & _
				"[QuoteID], " & _
				"[QuoteNo], " & _
				"[QuoteDescription], " & _
				"[QuoteDateTime], " & _
				"[QuoteColourLetterHead], " & _
				"[QuotePrintTermsConditions], " & _
				"[QuoteIsVerbal], " & _
				"[QuoteGST], " & _
				"[QuoteFreight], " & _
				"[QuoteProfIndemnity], " & _
				"[QuoteCurrencyVariation], " & _
				"[QuoteLostTo], " & _
				"[qQuoteCustomerCompanyCompanyID], " & _
				"[qCustomerContactContactID], " & _
				"[qEmployeeContactContactID], " & _
				"[QuoteIsActive], " & _
				"[StageID], " & _
				"[ReferralID], " & _
				"[PaymentID], " & _
				"[TradingNameID], " & _
				"[QuoteEstConversionDate], " & _
				"[QuoteEstSuccessRate], " & _
				"[QuoteActConversionDate], " & _
				"[QuoteHeader], " & _
				"[ParentID], " & _
				"[RevisionNo], " & _
				"[RevisionIsActive] " & _
				"FROM [qQuote] " & _
				"WHERE [QuoteID] = @QuoteID" & _
				If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
			' This overload has no transaction argument, so it can only run on a connection
			' without a pending local transaction.
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				' CommandTimeout is in seconds.
				cmdCommand.CommandTimeout = 30
				' AddWithValue takes the SQL type from the Long, so the value is sent as bigint.
				cmdCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					' Fill opens a closed connection and closes it again afterwards, but leaves an
					' open one open. Rows go into the table named "qQuote", which must be the
					' typed table's name. Rows are appended to any already loaded. If that table
					' has a primary key, rows with the same key are refreshed instead.
					daAdapter.Fill(dsDataSet, "qQuote")
				End Using
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			' The thread abort is rethrown unchanged so callers see it as an abort, not wrapped in
			' the ApplicationException below.
			Throw
		Catch excpt As Exception
			' Every other failure is wrapped with the table name. The original exception is kept
			' as InnerException, so SqlException details stay available.
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' FillSort

	''' <summary>
	''' Fill a typed data set.
	''' </summary>
	''' <param name="dsDataSet">A typed data set to fill.</param>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="stTransaction">A SQLTransaction</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSQL As String = "SELECT " & _
				"[QuoteID], " & _
				"[QuoteNo], " & _
				"[QuoteDescription], " & _
				"[QuoteDateTime], " & _
				"[QuoteColourLetterHead], " & _
				"[QuotePrintTermsConditions], " & _
				"[QuoteIsVerbal], " & _
				"[QuoteGST], " & _
				"[QuoteFreight], " & _
				"[QuoteProfIndemnity], " & _
				"[QuoteCurrencyVariation], " & _
				"[QuoteLostTo], " & _
				"[qQuoteCustomerCompanyCompanyID], " & _
				"[qCustomerContactContactID], " & _
				"[qEmployeeContactContactID], " & _
				"[QuoteIsActive], " & _
				"[StageID], " & _
				"[ReferralID], " & _
				"[PaymentID], " & _
				"[TradingNameID], " & _
				"[QuoteEstConversionDate], " & _
				"[QuoteEstSuccessRate], " & _
				"[QuoteActConversionDate], " & _
				"[QuoteHeader], " & _
				"[ParentID], " & _
				"[RevisionNo], " & _
				"[RevisionIsActive] " & _
				"FROM [qQuote]"
			' The command carries the caller's transaction. SqlClient rejects a command that omits
			' the transaction while its connection has one pending. Every overload here that takes
			' a transaction relies on this.
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					daAdapter.Fill(dsDataSet, "qQuote")
				End Using
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' Fill

	''' <summary>
	''' Fill a typed data set.
	''' </summary>
	''' <param name="dsDataSet">A typed data set to fill.</param>
	''' <param name="strOrderBy">An order by clause - not allow user input!</param>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="stTransaction">A SQLTransaction</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSQL As String = "SELECT " & _
				"[QuoteID], " & _
				"[QuoteNo], " & _
				"[QuoteDescription], " & _
				"[QuoteDateTime], " & _
				"[QuoteColourLetterHead], " & _
				"[QuotePrintTermsConditions], " & _
				"[QuoteIsVerbal], " & _
				"[QuoteGST], " & _
				"[QuoteFreight], " & _
				"[QuoteProfIndemnity], " & _
				"[QuoteCurrencyVariation], " & _
				"[QuoteLostTo], " & _
				"[qQuoteCustomerCompanyCompanyID], " & _
				"[qCustomerContactContactID], " & _
				"[qEmployeeContactContactID], " & _
				"[QuoteIsActive], " & _
				"[StageID], " & _
				"[ReferralID], " & _
				"[PaymentID], " & _
				"[TradingNameID], " & _
				"[QuoteEstConversionDate], " & _
				"[QuoteEstSuccessRate], " & _
				"[QuoteActConversionDate], " & _
				"[QuoteHeader], " & _
				"[ParentID], " & _
				"[RevisionNo], " & _
				"[RevisionIsActive] " & _
				"FROM [qQuote]" & _
				If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					' Without a WHERE clause every row is loaded, then sorted by strOrderBy.
					daAdapter.Fill(dsDataSet, "qQuote")
				End Using
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' FillSort

	''' <summary>
	''' Fill a typed data set.
	''' </summary>
	''' <param name="dsDataSet">A typed data set to fill.</param>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="stTransaction">A SQLTransaction</param>
	''' <param name="aspParams">An array of SQL parameters to match with a column name, and filer the results by.</param>
	''' <remarks>
	''' When filtering by a string data type, an equals condition is used.
	''' If you want to use wildcards and LIKE, use the FillLikeSort method.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String = "SELECT " & _
				"[QuoteID], " & _
				"[QuoteNo], " & _
				"[QuoteDescription], " & _
				"[QuoteDateTime], " & _
				"[QuoteColourLetterHead], " & _
				"[QuotePrintTermsConditions], " & _
				"[QuoteIsVerbal], " & _
				"[QuoteGST], " & _
				"[QuoteFreight], " & _
				"[QuoteProfIndemnity], " & _
				"[QuoteCurrencyVariation], " & _
				"[QuoteLostTo], " & _
				"[qQuoteCustomerCompanyCompanyID], " & _
				"[qCustomerContactContactID], " & _
				"[qEmployeeContactContactID], " & _
				"[QuoteIsActive], " & _
				"[StageID], " & _
				"[ReferralID], " & _
				"[PaymentID], " & _
				"[TradingNameID], " & _
				"[QuoteEstConversionDate], " & _
				"[QuoteEstSuccessRate], " & _
				"[QuoteActConversionDate], " & _
				"[QuoteHeader], " & _
				"[ParentID], " & _
				"[RevisionNo], " & _
				"[RevisionIsActive] " & _
				"FROM [qQuote]"
			' The WHERE list is built before the command is created, because the command takes its
			' text in the constructor.
			Dim lstWhereClause As New List(Of String)
			For Each prmThis As SqlParameter In aspParams
				' Without this check a name lacking '@' would produce "[QuoteNo] = QuoteNo", which
				' compares the column with itself and matches every row where it is not null.
				If Not prmThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmThis.ParameterName)
				End If
				' The column compared is the parameter name with '@' trimmed from both ends. A
				' parameter named @QuoteNo produces "[QuoteNo] = @QuoteNo", so each name must
				' match a column of [qQuote] exactly. Several parameters are joined with AND.
				lstWhereClause.Add("[" & prmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmThis.ParameterName)
			Next prmThis
			' With no parameters no WHERE is added and every row of [qQuote] is loaded.
			If lstWhereClause.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
			End If
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' These are the caller's own SqlParameter objects. Each one must not already
				' belong to another command's parameter collection, or AddRange throws.
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					daAdapter.Fill(dsDataSet, "qQuote")
				End Using
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' Fill

	''' <summary>
	''' Fill a typed data set.
	''' </summary>
	''' <param name="dsDataSet">A typed data set to fill.</param>
	''' <param name="strOrderBy">An order by clause - not allow user input!</param>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="stTransaction">A SQLTransaction</param>
	''' <param name="aspParams">An array of SQL parameters to match with a column name, and filer the results by.</param>
	''' <remarks>
	''' When filtering by a string data type, an equals condition is used.
	''' If you want to use wildcards and LIKE, use the FillLikeSort method.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String = "SELECT " & _
				"[QuoteID], " & _
				"[QuoteNo], " & _
				"[QuoteDescription], " & _
				"[QuoteDateTime], " & _
				"[QuoteColourLetterHead], " & _
				"[QuotePrintTermsConditions], " & _
				"[QuoteIsVerbal], " & _
				"[QuoteGST], " & _
				"[QuoteFreight], " & _
				"[QuoteProfIndemnity], " & _
				"[QuoteCurrencyVariation], " & _
				"[QuoteLostTo], " & _
				"[qQuoteCustomerCompanyCompanyID], " & _
				"[qCustomerContactContactID], " & _
				"[qEmployeeContactContactID], " & _
				"[QuoteIsActive], " & _
				"[StageID], " & _
				"[ReferralID], " & _
				"[PaymentID], " & _
				"[TradingNameID], " & _
				"[QuoteEstConversionDate], " & _
				"[QuoteEstSuccessRate], " & _
				"[QuoteActConversionDate], " & _
				"[QuoteHeader], " & _
				"[ParentID], " & _
				"[RevisionNo], " & _
				"[RevisionIsActive] " & _
				"FROM [qQuote]"
			Dim lstWhereClause As New List(Of String)
			For Each prmThis As SqlParameter In aspParams
				If Not prmThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmThis.ParameterName)
				End If
				lstWhereClause.Add("[" & prmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmThis.ParameterName)
			Next prmThis
			If lstWhereClause.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
			End If
			' ORDER BY is appended after the optional WHERE, as SQL requires that order. The WHERE
			' list must therefore be complete before this line.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					daAdapter.Fill(dsDataSet, "qQuote")
				End Using
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' FillSort

	''' <summary>
	''' Fill a typed data set.
	''' </summary>
	''' <param name="dsDataSet">A typed data set to fill.</param>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="stTransaction">A SQLTransaction</param>
	''' <param name="aspParams">An array of SQL parameters to match with a column name, and filer the results by.</param>
	''' <remarks>
	''' When filtering by a string data type, a LIKE condition is used to allow wildcard searching.
	''' Otherwise, equality is used.
	''' </remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String = "SELECT " & _
				"[QuoteID], " & _
				"[QuoteNo], " & _
				"[QuoteDescription], " & _
				"[QuoteDateTime], " & _
				"[QuoteColourLetterHead], " & _
				"[QuotePrintTermsConditions], " & _
				"[QuoteIsVerbal], " & _
				"[QuoteGST], " & _
				"[QuoteFreight], " & _
				"[QuoteProfIndemnity], " & _
				"[QuoteCurrencyVariation], " & _
				"[QuoteLostTo], " & _
				"[qQuoteCustomerCompanyCompanyID], " & _
				"[qCustomerContactContactID], " & _
				"[qEmployeeContactContactID], " & _
				"[QuoteIsActive], " & _
				"[StageID], " & _
				"[ReferralID], " & _
				"[PaymentID], " & _
				"[TradingNameID], " & _
				"[QuoteEstConversionDate], " & _
				"[QuoteEstSuccessRate], " & _
				"[QuoteActConversionDate], " & _
				"[QuoteHeader], " & _
				"[ParentID], " & _
				"[RevisionNo], " & _
				"[RevisionIsActive] " & _
				"FROM [qQuote]"
			Dim lstWhereClause As New List(Of String)
			For Each prmThis As SqlParameter In aspParams
				If Not prmThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmThis.ParameterName)
				End If
				' The choice depends on the parameter's value, not its SqlDbType. A string is
				' matched with LIKE, so the caller supplies any % or _ wildcards. A string without
				' them behaves like an equality test.
				If TypeOf prmThis.Value Is String Then
					lstWhereClause.Add("[" & prmThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmThis.ParameterName)
				Else
					' A DBNull value lands here as "= @name". Under the default ANSI null handling
					' this finds no rows, not the rows where the column is NULL.
					lstWhereClause.Add("[" & prmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmThis.ParameterName)
				End If
			Next prmThis
			If lstWhereClause.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
			End If
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					daAdapter.Fill(dsDataSet, "qQuote")
				End Using
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' FillLike

	''' <summary>
	''' Fill a typed data set.
	''' </summary>
	''' <param name="dsDataSet">A typed data set to fill.</param>
	''' <param name="strOrderBy">An order by clause - not allow user input!</param>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="stTransaction">A SQLTransaction</param>
	''' <param name="aspParams">An array of SQL parameters to match with a column name, and filer the results by.</param>
	''' <remarks>
	''' When filtering by a string data type, a LIKE condition is used to allow wildcard searching.
	''' Otherwise, equality is used.
	''' </remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String = "SELECT " & _
				"[QuoteID], " & _
				"[QuoteNo], " & _
				"[QuoteDescription], " & _
				"[QuoteDateTime], " & _
				"[QuoteColourLetterHead], " & _
				"[QuotePrintTermsConditions], " & _
				"[QuoteIsVerbal], " & _
				"[QuoteGST], " & _
				"[QuoteFreight], " & _
				"[QuoteProfIndemnity], " & _
				"[QuoteCurrencyVariation], " & _
				"[QuoteLostTo], " & _
				"[qQuoteCustomerCompanyCompanyID], " & _
				"[qCustomerContactContactID], " & _
				"[qEmployeeContactContactID], " & _
				"[QuoteIsActive], " & _
				"[StageID], " & _
				"[ReferralID], " & _
				"[PaymentID], " & _
				"[TradingNameID], " & _
				"[QuoteEstConversionDate], " & _
				"[QuoteEstSuccessRate], " & _
				"[QuoteActConversionDate], " & _
				"[QuoteHeader], " & _
				"[ParentID], " & _
				"[RevisionNo], " & _
				"[RevisionIsActive] " & _
				"FROM [qQuote]"
			Dim lstWhereClause As New List(Of String)
			For Each prmThis As SqlParameter In aspParams
				If Not prmThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmThis.ParameterName)
				End If
				If TypeOf prmThis.Value Is String Then
					lstWhereClause.Add("[" & prmThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmThis.ParameterName)
				Else
					lstWhereClause.Add("[" & prmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmThis.ParameterName)
				End If
			Next prmThis
			If lstWhereClause.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
			End If
			' Sorting is applied after filtering. strOrderBy is inserted as written and must be a
			' valid ORDER BY list for [qQuote].
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					daAdapter.Fill(dsDataSet, "qQuote")
				End Using
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' FillLikeSort

	'************************************************
	'   The methods below take the primary key as   '
	'   an input parameter                          '
	'************************************************

	''' <summary>
	''' Fill a typed data set based upon the unique index.
	''' </summary>
	''' <param name="dsDataSet">A typed data set to fill.</param>	
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="stTransaction">A SQLTransaction</param>
	''' <param name="lngQuoteID">Field QuoteID: unique indentifier for each record in the database.</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteID As Long)
		Try
			Dim strSQL As String = "SELECT " & _
				"[QuoteID], " & _
				"[QuoteNo], " & _
				"[QuoteDescription], " & _
				"[QuoteDateTime], " & _
				"[QuoteColourLetterHead], " & _
				"[QuotePrintTermsConditions], " & _
				"[QuoteIsVerbal], " & _
				"[QuoteGST], " & _
				"[QuoteFreight], " & _
				"[QuoteProfIndemnity], " & _
				"[QuoteCurrencyVariation], " & _
				"[QuoteLostTo], " & _
				"[qQuoteCustomerCompanyCompanyID], " & _
				"[qCustomerContactContactID], " & _
				"[qEmployeeContactContactID], " & _
				"[QuoteIsActive], " & _
				"[StageID], " & _
				"[ReferralID], " & _
				"[PaymentID], " & _
				"[TradingNameID], " & _
				"[QuoteEstConversionDate], " & _
				"[QuoteEstSuccessRate], " & _
				"[QuoteActConversionDate], " & _
				"[QuoteHeader], " & _
				"[ParentID], " & _
				"[RevisionNo], " & _
				"[RevisionIsActive] " & _
				"FROM [qQuote] " & _
				"WHERE [QuoteID] = @QuoteID"
			' At most the rows whose QuoteID equals lngQuoteID are loaded. None found leaves the
			' table unchanged.
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
					daAdapter.Fill(dsDataSet, "qQuote")
				End Using
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Fill: Error retrieving data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' Fill

	''' <summary>
	''' Delete records from the database based upon conditions passed into the method.
	''' </summary>
	''' <param name="lngQuoteID">Field QuoteID: unique indentifier for each record in the database.</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub Delete(ByVal lngQuoteID As Long)
		Try
			Dim strDELETE As String = "DELETE FROM [qQuote] WHERE [QuoteID] = @QuoteID"
			' This overload uses its own connection from the global connection string. The delete
			' therefore runs outside any transaction the caller holds and takes effect at once.
			Using scConnection As SqlConnection = New SqlConnection(mdlDeclarations.g_strConnectionString)
				scConnection.Open()
				Using cmdCommand As SqlCommand = New SqlCommand(strDELETE, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)
					cmdCommand.ExecuteNonQuery()
				End Using
				' The Using block disposes the connection whether or not this line is reached, so
				' an exception from ExecuteNonQuery still releases it.
				scConnection.Close()
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			' The original error is kept as InnerException. Callers that need the SqlException
			' number must look there.
			Throw New ApplicationException("clsDbqQuote.Delete: Error deleting data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' Delete

	''' <summary>
	''' Delete records from the database based upon conditions passed into the method.
	''' </summary>
	''' <param name="aspParams">An array of SQL parameters to match with a column name, and filer the results by.</param>
	''' <remarks>
	''' When filtering by a string data type, an equals condition is used.
	''' If you want to use wildcards and LIKE, use the FillLikeSort method.
	''' </remarks>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String = "DELETE FROM [qQuote]"
			Dim lstWhereClause As New List(Of String)
			' The connection is opened before the parameter names are checked. A rejected name
			' throws with the connection open, and the Using block still disposes it.
			Using scConnection As SqlConnection = New SqlConnection(mdlDeclarations.g_strConnectionString)
				scConnection.Open()
				For Each prmThis As SqlParameter In aspParams
					If Not prmThis.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmThis.ParameterName)
					End If
					' With no parameters the list stays empty, no WHERE is added and the statement
					' deletes every row in [qQuote]. The same holds for the other Delete overloads
					' that take a parameter array.
					lstWhereClause.Add("[" & prmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmThis.ParameterName)
				Next prmThis
				If lstWhereClause.Count > 0 Then
					strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
				End If
				Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)
					cmdCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Delete: Error deleting data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' Delete

	''' <summary>
	''' Delete records from the database based upon conditions passed into the method.
	''' </summary>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="lngQuoteID">Field QuoteID: unique indentifier for each record in the database.</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngQuoteID As Long)
		Try
			Dim strDELETE As String = "DELETE FROM [qQuote] WHERE [QuoteID] = @QuoteID"
			Using cmdCommand As SqlCommand = New SqlCommand(strDELETE, scConnection)
				' The command has no transaction. This overload cannot be used on a connection
				' with a pending local transaction, and the delete is not part of one.
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)
				' ExecuteNonQuery needs the connection already open. Unlike the Fill methods, this
				' does not open it for the caller.
				cmdCommand.ExecuteNonQuery()
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Delete: Error deleting data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' Delete

	''' <summary>
	''' Delete records from the database based upon conditions passed into the method.
	''' </summary>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="aspParams">An array of SQL parameters to match with a column name, and filer the results by.</param>
	''' <remarks>
	''' When filtering by a string data type, an equals condition is used.
	''' If you want to use wildcards and LIKE, use the FillLikeSort method.
	''' </remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String = "DELETE FROM [qQuote]"
			Dim lstWhereClause As New List(Of String)
			For Each prmThis As SqlParameter In aspParams
				If Not prmThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmThis.ParameterName)
				End If
				lstWhereClause.Add("[" & prmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmThis.ParameterName)
			Next prmThis
			If lstWhereClause.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
			End If
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				cmdCommand.ExecuteNonQuery()
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Delete: Error deleting data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' Delete

	''' <summary>
	''' Delete records from the database based upon conditions passed into the method.
	''' </summary>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="stTransaction">A SQLTransaction</param>
	''' <param name="lngQuoteID">Field QuoteID: unique indentifier for each record in the database.</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteID As Long)
		Try
			Dim strDELETE As String = "DELETE FROM [qQuote] WHERE [QuoteID] = @QuoteID"
			' Passing the transaction lets the delete roll back with the caller's other work. The
			' caller commits or rolls back.
			Using cmdCommand As SqlCommand = New SqlCommand(strDELETE, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@QuoteID", lngQuoteID)
				cmdCommand.ExecuteNonQuery()
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Delete: Error deleting data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' Delete

	''' <summary>
	''' Delete records from the database based upon conditions passed into the method.
	''' </summary>
	''' <param name="scConnection">A SQLConnection</param>
	''' <param name="stTransaction">A SQLTransaction</param>
	''' <param name="aspParams">An array of SQL parameters to match with a column name, and filer the results by.</param>
	''' <remarks>
	''' When filtering by a string data type, an equals condition is used.
	''' If you want to use wildcards and LIKE, use the FillLikeSort method.
	''' </remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String = "DELETE FROM [qQuote]"
			Dim lstWhereClause As New List(Of String)
			For Each prmThis As SqlParameter In aspParams
				If Not prmThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmThis.ParameterName)
				End If
				lstWhereClause.Add("[" & prmThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmThis.ParameterName)
			Next prmThis
			If lstWhereClause.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
			End If
			' With an empty parameter array, this deletes every row inside the caller's
			' transaction, and a rollback restores them.
			Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				cmdCommand.ExecuteNonQuery()
			End Using
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.Delete: Error deleting data from table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Sub ' Delete

	''' <summary>
	''' Find the first data row in a typed data table that matches the conditions passed into the method.
	''' </summary>
	''' <param name="dtTable">A typed data table to search.</param>
	''' <param name="aspParams">An array of SQL parameters to match with a column name, and filer the results by.</param>
	''' <remarks>
	''' Returns Nothing when no row matches.
	''' </remarks>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtqQuote, ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuote
		Dim lstWhereClause As New List(Of String)
		Try
			Dim adrRows() As clsDrqQuote
			For Each prmThis As SqlParameter In aspParams
				If Not prmThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmThis.ParameterName)
				End If
				' Strings are tested before IsNumeric. A string value such as "42" is therefore
				' compared as quoted text, not as a number.
				If TypeOf prmThis.Value Is String Then
					' This builds a DataTable.Select filter expression, not SQL, so the value is
					' written inline. Single quotes are doubled to stay inside the literal: it's
					' becomes 'it''s'. Substring(1) removes only the first character. Column names
					' are not bracketed, so each name must be a valid bare column name of the
					' table.
					lstWhereClause.Add(prmThis.ParameterName.Substring(1) & " = '" & CStr(prmThis.Value).Replace("'", "''") & "'")
				ElseIf TypeOf prmThis.Value Is Boolean Then
					' CStr gives True or False, which the filter expression syntax accepts as
					' boolean literals.
					lstWhereClause.Add(prmThis.ParameterName.Substring(1) & " = " & CStr(CBool(prmThis.Value)))
				ElseIf TypeOf prmThis.Value Is DateTime Then
					' Dates go between # delimiters in the invariant format. The filter then
					' parses the same way whatever the current culture is.
					lstWhereClause.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, prmThis.ParameterName.Substring(1) & " = #{0}#", prmThis.Value))
				ElseIf IsNumeric(prmThis.Value) Then
					' Numbers are written in the invariant format. 1234.5 stays 1234.5 and does
					' not become 1234,5, which the filter parser would reject.
					lstWhereClause.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, prmThis.ParameterName.Substring(1) & " = {0}", prmThis.Value))
				ElseIf TypeOf prmThis.Value Is Guid Then
					' The Guid is compared as its quoted string form.
					lstWhereClause.Add(prmThis.ParameterName.Substring(1) & " = '" & prmThis.Value.ToString() & "'")
				Else
					' Any other value type is rejected here, including DBNull. The error is
					' wrapped by the handler below.
					Throw New ApplicationException("Cannot select by data type '" & prmThis.Value.GetType().ToString() & "' on field [" & prmThis.ParameterName.Substring(1) & "]")
				End If
			Next prmThis
			' With no parameters the filter is an empty string. Select then returns every row, so
			' the first row of a non-empty table is returned.
			adrRows = DirectCast(dtTable.Select(String.Join(" AND ", lstWhereClause.ToArray())), clsDrqQuote())
			' An empty result gives Nothing, never an exception, so callers must test for Nothing.
			If adrRows Is Nothing OrElse adrRows.Length = 0 Then
				Return Nothing
			End If
			' When several rows match, only the first one Select returns is used.
			Return adrRows(0)
		Catch oThrd As System.Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbqQuote.LookupDataRowFromTable: Error filtering data in table ""qQuote"": " & excpt.Message, excpt)
		End Try
	End Function ' LookupDataRowFromTable

End Class ' clsDbqQuote
