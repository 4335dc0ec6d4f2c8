Imports System.Data.SqlClient

''' <summary>
''' Represents the database table [qQuote].
''' </summary>
Partial Friend NotInheritable Class clsDbqQuote

#Region "Public Constants - Field Name Constants"


#End Region

#Region "Insert Method(s)"

	''' <summary>
	''' Inserts a new row in the database table [qQuote].
	''' </summary>
	''' <param name="scConnection">An open SqlConnection object.</param>
	''' <param name="stTransaction">A SQL Server Transaction object.</param>
	''' <param name="strQuoteNo">A String value containing data for the "QuoteNo" column.</param>
	''' <param name="strQuoteDescription">A String value containing data for the "QuoteDescription" column.</param>
	''' <param name="dtQuoteDateTime">A DateTime value containing data for the "QuoteDateTime" column.</param>
	''' <param name="blnQuoteColourLetterHead">A Boolean value containing data for the "QuoteColourLetterHead" column.</param>
	''' <param name="blnQuotePrintTermsConditions">A Boolean value containing data for the "QuotePrintTermsConditions" column.</param>
	''' <param name="blnQuoteIsVerbal">A Boolean value containing data for the "QuoteIsVerbal" column.</param>
	''' <param name="decQuoteGST">A Decimal? value containing data for the "QuoteGST" column.</param>
	''' <param name="decQuoteFreight">A Decimal? value containing data for the "QuoteFreight" column.</param>
	''' <param name="strQuoteProfIndemnity">A String value containing data for the "QuoteProfIndemnity" column.</param>
	''' <param name="strQuoteCurrencyVariation">A String value containing data for the "QuoteCurrencyVariation" column.</param>
	''' <param name="strQuoteLostTo">A String value containing data for the "QuoteLostTo" column.</param>
	''' <param name="lngqQuoteCustomerCompanyCompanyID">A Int64 value containing data for the "qQuoteCustomerCompanyCompanyID" column.</param>
	''' <param name="lngqCustomerContactContactID">A Int64 value containing data for the "qCustomerContactContactID" column.</param>
	''' <param name="lngqEmployeeContactContactID">A Int64 value containing data for the "qEmployeeContactContactID" column.</param>
	''' <param name="blnQuoteIsActive">A Boolean value containing data for the "QuoteIsActive" column.</param>
	''' <param name="lngStageID">A Int64 value containing data for the "StageID" column.</param>
	''' <param name="lngReferralID">A Int64 value containing data for the "ReferralID" column.</param>
	''' <param name="lngPaymentID">A Int64 value containing data for the "PaymentID" column.</param>
	''' <param name="lngTradingNameID">A Int64 value containing data for the "TradingNameID" column.</param>
	''' <param name="dtQuoteEstConversionDate">A DateTime? value containing data for the "QuoteEstConversionDate" column.</param>
	''' <param name="shtQuoteEstSuccessRate">A Int16 value containing data for the "QuoteEstSuccessRate" column.</param>
	''' <param name="dtQuoteActConversionDate">A DateTime? value containing data for the "QuoteActConversionDate" column.</param>
	''' <param name="strQuoteHeader">A String value containing data for the "QuoteHeader" column.</param>
	''' <param name="lngParentID">A Int64? value containing data for the "ParentID" column.</param>
	''' <param name="intRevisionNo">A Int32? value containing data for the "RevisionNo" column.</param>
	''' <param name="blnRevisionIsActive">A Boolean value containing data for the "RevisionIsActive" column.</param>
	''' <returns>Since the primary key is auto generated in the database this value is returned to the calling code.</returns>
	Friend Shared Function Insert(
		ByVal scConnection As SqlConnection,
		ByVal stTransaction As SqlTransaction,
		ByVal strQuoteNo As String,
		ByVal strQuoteDescription As String,
		ByVal dtQuoteDateTime As DateTime,
		ByVal blnQuoteColourLetterHead As Boolean,
		ByVal blnQuotePrintTermsConditions As Boolean,
		ByVal blnQuoteIsVerbal As Boolean,
		ByVal decQuoteGST As Decimal?,
		ByVal decQuoteFreight As Decimal?,
		ByVal strQuoteProfIndemnity As String,
		ByVal strQuoteCurrencyVariation As String,
		ByVal strQuoteLostTo As String,
		ByVal lngqQuoteCustomerCompanyCompanyID As Int64,
		ByVal lngqCustomerContactContactID As Int64,
		ByVal lngqEmployeeContactContactID As Int64,
		ByVal blnQuoteIsActive As Boolean,
		ByVal lngStageID As Int64,
		ByVal lngReferralID As Int64,
		ByVal lngPaymentID As Int64,
		ByVal lngTradingNameID As Int64,
		ByVal dtQuoteEstConversionDate As DateTime?,
		ByVal shtQuoteEstSuccessRate As Int16,
		ByVal dtQuoteActConversionDate As DateTime?,
		ByVal strQuoteHeader As String,
		ByVal lngParentID As Int64?,
		ByVal intRevisionNo As Int32?,
		ByVal blnRevisionIsActive As Boolean
	) As Int64

		' Inserts one quote and returns the key the database generated for it. The connection must
		' already be open. Both commands run inside stTransaction, so a rollback by the caller
		' also removes the row.
		Try

			Dim strSql As String
			' The column list and the VALUES list pair up by position, so a column added to one
			' must go in the same place in the other. Parameters are matched by name and may be
			' added in any order.
			strSql =
			 "INSERT INTO [qQuote] " &
			 "([QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], " &
			 "[QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], " &
			 "[ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], " &
			 "[RevisionIsActive]) " &
			 "VALUES (@QuoteNo, @QuoteDescription, @QuoteDateTime, @QuoteColourLetterHead, @QuotePrintTermsConditions, @QuoteIsVerbal, @QuoteGST, @QuoteFreight, @QuoteProfIndemnity, " &
			 "@QuoteCurrencyVariation, @QuoteLostTo, @qQuoteCustomerCompanyCompanyID, @qCustomerContactContactID, @qEmployeeContactContactID, @QuoteIsActive, @StageID, " &
			 "@ReferralID, @PaymentID, @TradingNameID, @QuoteEstConversionDate, @QuoteEstSuccessRate, @QuoteActConversionDate, @QuoteHeader, @ParentID, @RevisionNo, " &
			 "@RevisionIsActive)"
			' Pass the transaction whenever one is open on the connection. SqlClient refuses to
			' run a command on a connection with a pending local transaction unless the command is
			' enlisted in it.
			Using objCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				' Each command may run for thirty seconds. A longer wait raises a timeout, which
				' ends up wrapped below.
				objCommand.CommandTimeout = 30
				' VarChar is given no size, so SqlClient takes it from the value's length. The
				' text is sent as non-Unicode. QuoteNo has no Nothing branch, unlike the optional
				' text fields.
				objCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = strQuoteNo
				' A parameter whose Value is Nothing counts as not supplied, and the command then
				' fails. A missing value therefore has to be sent as DBNull.Value to store SQL
				' NULL. The same pattern is used for every nullable argument below.
				If strQuoteDescription Is Nothing Then
					objCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = strQuoteDescription
				End If
				' SQL datetime cannot hold DateTime.MinValue, so an unset DateTime fails when the
				' command runs. Stored times are rounded to datetime precision, about a
				' three-hundredth of a second.
				objCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = dtQuoteDateTime
				objCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = blnQuoteColourLetterHead
				objCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = blnQuotePrintTermsConditions
				objCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = blnQuoteIsVerbal
				If decQuoteGST Is Nothing Then
					objCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = DBNull.Value
				Else
					' Money keeps four decimal places, so any finer fraction in the Decimal is not
					' kept.
					objCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = decQuoteGST
				End If
				If decQuoteFreight Is Nothing Then
					objCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = decQuoteFreight
				End If
				If strQuoteProfIndemnity Is Nothing Then
					objCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = strQuoteProfIndemnity
				End If
				If strQuoteCurrencyVariation Is Nothing Then
					objCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = strQuoteCurrencyVariation
				End If
				If strQuoteLostTo Is Nothing Then
					objCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = strQuoteLostTo
				End If
				' The customer, contact and lookup keys are always sent as given and are not
				' checked here. A zero is stored as it stands.
				objCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = lngqQuoteCustomerCompanyCompanyID
				objCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = lngqCustomerContactContactID
				objCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = lngqEmployeeContactContactID
				objCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = blnQuoteIsActive
				objCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
				objCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
				objCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
				objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
				If dtQuoteEstConversionDate Is Nothing Then
					objCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = dtQuoteEstConversionDate
				End If
				' SmallInt matches Int16, so any value the argument can hold passes. No range for
				' the success rate is enforced here.
				objCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = shtQuoteEstSuccessRate
				If dtQuoteActConversionDate Is Nothing Then
					objCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = dtQuoteActConversionDate
				End If
				If strQuoteHeader Is Nothing Then
					objCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = strQuoteHeader
				End If
				' ParentID and RevisionNo are optional; Nothing stores NULL in both.
				If lngParentID Is Nothing Then
					objCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = lngParentID
				End If
				If intRevisionNo Is Nothing Then
					objCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = intRevisionNo
				End If
				objCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = blnRevisionIsActive
				' The row count returned by ExecuteNonQuery is not checked. Failure shows only as
				' an exception.
				objCommand.ExecuteNonQuery()
			End Using
			' @@Identity is the last identity value produced on this connection. It must therefore
			' run on the same connection and transaction, straight after the insert and before
			' anything else inserts on this connection. If the insert produced no identity value,
			' the result is DBNull.
			Using objCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				objCommand.CommandTimeout = 30
				' @@Identity comes back as a numeric value, and CLng turns it into the Int64 key.
				' A DBNull result makes CLng throw, and that surfaces as the ApplicationException
				' below.
				Insert = CLng(objCommand.ExecuteScalar())
			End Using
		Catch ex1 As System.Threading.ThreadAbortException
			' Rethrown unchanged so that a thread abort is not reported as an insert error.
			Throw
		Catch ex2 As Exception
			' Every other failure, such as a timeout, key violation or failed cast, is wrapped
			' with the method and table name. The original exception stays in InnerException.
			Throw New ApplicationException("clsDbqQuote.Insert: Error inserting record to table ""qQuote"": " & ex2.Message, ex2)
		End Try

	End Function ' Insert

	''' <summary>
	''' This method inserts a new row in the database table [qQuote].
	''' </summary>
	''' <param name="scConnection">An open SqlConnection object.</param>
	''' <param name="stTransaction">A SQL Server Transaction object.</param>
	''' <param name="lngQuoteID">A Int64 primary key value.</param>
	''' <param name="strQuoteNo">A String value containing data for the "QuoteNo" column.</param>
	''' <param name="strQuoteDescription">A String value containing data for the "QuoteDescription" column.</param>
	''' <param name="dtQuoteDateTime">A DateTime value containing data for the "QuoteDateTime" column.</param>
	''' <param name="blnQuoteColourLetterHead">A Boolean value containing data for the "QuoteColourLetterHead" column.</param>
	''' <param name="blnQuotePrintTermsConditions">A Boolean value containing data for the "QuotePrintTermsConditions" column.</param>
	''' <param name="blnQuoteIsVerbal">A Boolean value containing data for the "QuoteIsVerbal" column.</param>
	''' <param name="decQuoteGST">A Decimal? value containing data for the "QuoteGST" column.</param>
	''' <param name="decQuoteFreight">A Decimal? value containing data for the "QuoteFreight" column.</param>
	''' <param name="strQuoteProfIndemnity">A String value containing data for the "QuoteProfIndemnity" column.</param>
	''' <param name="strQuoteCurrencyVariation">A String value containing data for the "QuoteCurrencyVariation" column.</param>
	''' <param name="strQuoteLostTo">A String value containing data for the "QuoteLostTo" column.</param>
	''' <param name="lngqQuoteCustomerCompanyCompanyID">A Int64 value containing data for the "qQuoteCustomerCompanyCompanyID" column.</param>
	''' <param name="lngqCustomerContactContactID">A Int64 value containing data for the "qCustomerContactContactID" column.</param>
	''' <param name="lngqEmployeeContactContactID">A Int64 value containing data for the "qEmployeeContactContactID" column.</param>
	''' <param name="blnQuoteIsActive">A Boolean value containing data for the "QuoteIsActive" column.</param>
	''' <param name="lngStageID">A Int64 value containing data for the "StageID" column.</param>
	''' <param name="lngReferralID">A Int64 value containing data for the "ReferralID" column.</param>
	''' <param name="lngPaymentID">A Int64 value containing data for the "PaymentID" column.</param>
	''' <param name="lngTradingNameID">A Int64 value containing data for the "TradingNameID" column.</param>
	''' <param name="dtQuoteEstConversionDate">A DateTime? value containing data for the "QuoteEstConversionDate" column.</param>
	''' <param name="shtQuoteEstSuccessRate">A Int16 value containing data for the "QuoteEstSuccessRate" column.</param>
	''' <param name="dtQuoteActConversionDate">A DateTime? value containing data for the "QuoteActConversionDate" column.</param>
	''' <param name="strQuoteHeader">A String value containing data for the "QuoteHeader" column.</param>
	''' <param name="lngParentID">A Int64? value containing data for the "ParentID" column.</param>
	''' <param name="intRevisionNo">A Int32? value containing data for the "RevisionNo" column.</param>
	''' <param name="blnRevisionIsActive">A Boolean value containing data for the "RevisionIsActive" column.</param>
	Friend Shared Sub Insert(
		ByVal scConnection As SqlConnection,
		ByVal stTransaction As SqlTransaction,
		ByVal lngQuoteID As Int64,
		ByVal strQuoteNo As String,
		ByVal strQuoteDescription As String,
		ByVal dtQuoteDateTime As DateTime,
		ByVal blnQuoteColourLetterHead As Boolean,
		ByVal blnQuotePrintTermsConditions As Boolean,
		ByVal blnQuoteIsVerbal As Boolean,
		ByVal decQuoteGST As Decimal?,
		ByVal decQuoteFreight As Decimal?,
		ByVal strQuoteProfIndemnity As String,
		ByVal strQuoteCurrencyVariation As String,
		ByVal strQuoteLostTo As String,
		ByVal lngqQuoteCustomerCompanyCompanyID As Int64,
		ByVal lngqCustomerContactContactID As Int64,
		ByVal lngqEmployeeContactContactID As Int64,
		ByVal blnQuoteIsActive As Boolean,
		ByVal lngStageID As Int64,
		ByVal lngReferralID As Int64,
		ByVal lngPaymentID As Int64,
		ByVal lngTradingNameID As Int64,
		ByVal dtQuoteEstConversionDate As DateTime?,
		ByVal shtQuoteEstSuccessRate As Int16,
		ByVal dtQuoteActConversionDate As DateTime?,
		ByVal strQuoteHeader As String,
		ByVal lngParentID As Int64?,
		ByVal intRevisionNo As Int32?,
		ByVal blnRevisionIsActive As Boolean
	)

		' Unlike the Function overload, no key is read back, since the caller already holds it.
		Try

			Dim strSql As String
			' Same pairing rule as the other overloads, with QuoteID leading both lists.
			strSql =
			 "INSERT INTO [qQuote] " &
			 "([QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], " &
			 "[QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], " &
			 "[ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], " &
			 "[RevisionIsActive]) " &
			 "VALUES (@QuoteID, @QuoteNo, @QuoteDescription, @QuoteDateTime, @QuoteColourLetterHead, @QuotePrintTermsConditions, @QuoteIsVerbal, @QuoteGST, @QuoteFreight, @QuoteProfIndemnity, " &
			 "@QuoteCurrencyVariation, @QuoteLostTo, @qQuoteCustomerCompanyCompanyID, @qCustomerContactContactID, @qEmployeeContactContactID, @QuoteIsActive, @StageID, " &
			 "@ReferralID, @PaymentID, @TradingNameID, @QuoteEstConversionDate, @QuoteEstSuccessRate, @QuoteActConversionDate, @QuoteHeader, @ParentID, @RevisionNo, " &
			 "@RevisionIsActive)"
			' As in the other overloads, the transaction must be the one open on this connection,
			' if any.
			Using objCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				objCommand.CommandTimeout = 30
				' QuoteID is supplied here rather than generated. If the column is an identity
				' column, IDENTITY_INSERT must be on for [qQuote] in this session or the insert
				' fails. A key that already exists breaks the primary key and also ends as a
				' wrapped ApplicationException.
				objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				objCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = strQuoteNo
				If strQuoteDescription Is Nothing Then
					objCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = strQuoteDescription
				End If
				objCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = dtQuoteDateTime
				objCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = blnQuoteColourLetterHead
				objCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = blnQuotePrintTermsConditions
				objCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = blnQuoteIsVerbal
				If decQuoteGST Is Nothing Then
					objCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = decQuoteGST
				End If
				If decQuoteFreight Is Nothing Then
					objCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = decQuoteFreight
				End If
				If strQuoteProfIndemnity Is Nothing Then
					objCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = strQuoteProfIndemnity
				End If
				If strQuoteCurrencyVariation Is Nothing Then
					objCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = strQuoteCurrencyVariation
				End If
				If strQuoteLostTo Is Nothing Then
					objCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = strQuoteLostTo
				End If
				objCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = lngqQuoteCustomerCompanyCompanyID
				objCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = lngqCustomerContactContactID
				objCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = lngqEmployeeContactContactID
				objCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = blnQuoteIsActive
				objCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
				objCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
				objCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
				objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
				If dtQuoteEstConversionDate Is Nothing Then
					objCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = dtQuoteEstConversionDate
				End If
				objCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = shtQuoteEstSuccessRate
				If dtQuoteActConversionDate Is Nothing Then
					objCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = dtQuoteActConversionDate
				End If
				If strQuoteHeader Is Nothing Then
					objCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = strQuoteHeader
				End If
				If lngParentID Is Nothing Then
					objCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = lngParentID
				End If
				If intRevisionNo Is Nothing Then
					objCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = intRevisionNo
				End If
				objCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = blnRevisionIsActive
				objCommand.ExecuteNonQuery()
			End Using
		Catch ex1 As System.Threading.ThreadAbortException
			' As in the Function overload, aborts pass through and everything else is wrapped with
			' the original kept as InnerException.
			Throw
		Catch ex2 As Exception
			Throw New ApplicationException("clsDbqQuote.Insert: Error inserting record to table ""qQuote"": " & ex2.Message, ex2)
		End Try

	End Sub ' Insert

	''' <summary>
	''' This method inserts a new row in the database table [qQuote].
	''' </summary>
	''' <param name="scConnection">An open SqlConnection object.</param>
	''' <param name="stTransaction">A SQL Server Transaction object.</param>
	''' <param name="drRow">
	''' An instance of the clsDrQuote class containing the data to be inserted.</param>
	Friend Shared Sub InsertAutoKeys(
		ByVal scConnection As SqlConnection,
		ByVal stTransaction As SqlTransaction,
		ByVal drRow As clsDbqQuote.clsDrqQuote
	)

		' Same insert as the Function overload, but the values come from drRow and the new key is
		' stored back into it instead of being returned.
		Try

			Dim strSql As String
			' Same column and VALUES pairing as in Insert; keep the three statements in step when
			' a column changes.
			strSql =
			 "INSERT INTO [qQuote] " &
			 "([QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], " &
			 "[QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], " &
			 "[ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], " &
			 "[RevisionIsActive]) " &
			 "VALUES (@QuoteNo, @QuoteDescription, @QuoteDateTime, @QuoteColourLetterHead, @QuotePrintTermsConditions, @QuoteIsVerbal, @QuoteGST, @QuoteFreight, @QuoteProfIndemnity, " &
			 "@QuoteCurrencyVariation, @QuoteLostTo, @qQuoteCustomerCompanyCompanyID, @qCustomerContactContactID, @qEmployeeContactContactID, @QuoteIsActive, @StageID, " &
			 "@ReferralID, @PaymentID, @TradingNameID, @QuoteEstConversionDate, @QuoteEstSuccessRate, @QuoteActConversionDate, @QuoteHeader, @ParentID, @RevisionNo, " &
			 "@RevisionIsActive)"
			' The transaction must be the one open on this connection, and the same one must be
			' used for the @@Identity read below.
			Using objCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				' Thirty seconds per command, as in the other overloads.
				objCommand.CommandTimeout = 30
				' Values are taken straight from the row with no Nothing checks. A DBNull.Value
				' stored in the row is sent as SQL NULL. Each FieldName constant must name a
				' column of the row, or the lookup cannot succeed.
				objCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteNo)
				objCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteDescription)
				objCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteDateTime)
				objCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = drRow.Item(FieldNameQuoteColourLetterHead)
				objCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = drRow.Item(FieldNameQuotePrintTermsConditions)
				objCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = drRow.Item(FieldNameQuoteIsVerbal)
				objCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteGST)
				objCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteFreight)
				objCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteProfIndemnity)
				objCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteCurrencyVariation)
				objCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteLostTo)
				objCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNameqQuoteCustomerCompanyCompanyID)
				objCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameqCustomerContactContactID)
				objCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameqEmployeeContactContactID)
				objCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameQuoteIsActive)
				objCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow.Item(FieldNameStageID)
				objCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow.Item(FieldNameReferralID)
				objCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePaymentID)
				objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow.Item(FieldNameTradingNameID)
				objCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteEstConversionDate)
				objCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = drRow.Item(FieldNameQuoteEstSuccessRate)
				objCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteActConversionDate)
				objCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteHeader)
				objCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameParentID)
				objCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = drRow.Item(FieldNameRevisionNo)
				objCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameRevisionIsActive)
				objCommand.ExecuteNonQuery()
			End Using
			' The same rule as in Insert applies here. @@Identity belongs to this connection, so
			' it has to be read here, on the same connection and transaction, before anything else
			' inserts.
			Using objCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				objCommand.CommandTimeout = 30
				' The new key is written back into the caller's row exactly as ExecuteScalar
				' returned it, so after the call the row carries its database key. Nothing is
				' returned to the caller.
				drRow.Item(FieldNameQuoteID) = objCommand.ExecuteScalar()
			End Using
		Catch ex1 As System.Threading.ThreadAbortException
			' Aborts pass through unchanged; everything else is wrapped below.
			Throw
		Catch ex2 As Exception
			Throw New ApplicationException("clsDbqQuote.InsertAutoKeys: Error inserting record to table ""qQuote"": " & ex2.Message, ex2)
		End Try

	End Sub ' InsertAutoKeys

#End Region


End Class ' clsDbqQuote
