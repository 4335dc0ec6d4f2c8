' Writes new quote rows to the qQuote table by three routes. InsertAutoKeys takes a row object,
' opens its own connection, inserts 26 columns and lets the server assign QuoteID, then reads
' @@Identity on that same connection and stores the value back into the row. InsertManualKeys
' sends the row's existing QuoteID as well, switching identity insert on and off around the INSERT
' inside one batch. Insert takes every column as a separate argument on an already open connection
' supplied by the caller, turns Nothing or empty nullable arguments into DBNull, and returns the
' new identity as a Long. Thread aborts are rethrown unchanged; every other failure is rethrown as
' an ApplicationException that carries the original as its inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuote

	''' <summary>
	''' Takes all values from drRow and, on success, leaves the server-assigned key in the row's
	''' QuoteID field, so the caller can use drRow as the saved record afterwards.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(drRow As clsDbqQuote.clsDrqQuote)

		Try

			' QuoteID is left out of the column list so the identity column fills it. The column
			' list and the VALUES list are matched by position, so a column added to one must be
			' added to the other in the same place, and it also needs a parameter below.
			Const strSQL As String = "INSERT INTO [qQuote] " &
				"([QuoteNo], " &
				"[QuoteDescription], " &
				"[QuoteDateTime], " &
				"[QuoteColourLetterHead], " &
				"[QuotePrintTermsConditions], " &
				"[QuoteIsVerbal], " &
				"[QuoteGST], " &
				"[QuoteFreight], " &
				"[QuoteProfIndemnity], " &
				"[QuoteCurrencyVariation], " &
				"[QuoteLostTo], " &
				"[qQuoteCustomerCompanyCompanyID], " &
				"[qCustomerContactContactID], " &
				"[qEmployeeContactContactID], " &
				"[QuoteIsActive], " &
				"[StageID], " &
				"[ReferralID], " &
				"[PaymentID], " &
				"[TradingNameID], " &
				"[QuoteEstConversionDate], " &
				"[QuoteEstSuccessRate], " &
				"[QuoteActConversionDate], " &
				"[QuoteHeader], " &
				"[ParentID], " &
				"[RevisionNo], " &
				"[RevisionIsActive]) " &
			"VALUES " &
				"(@QuoteNo, " &
				"@QuoteDescription, " &
				"@QuoteDateTime, " &
				"@QuoteColourLetterHead, " &
				"@QuotePrintTermsConditions, " &
				"@QuoteIsVerbal, " &
				"@QuoteGST, " &
				"@QuoteFreight, " &
				"@QuoteProfIndemnity, " &
				"@QuoteCurrencyVariation, " &
				"@QuoteLostTo, " &
				"@qQuoteCustomerCompanyCompanyID, " &
				"@qCustomerContactContactID, " &
				"@qEmployeeContactContactID, " &
				"@QuoteIsActive, " &
				"@StageID, " &
				"@ReferralID, " &
				"@PaymentID, " &
				"@TradingNameID, " &
				"@QuoteEstConversionDate, " &
				"@QuoteEstSuccessRate, " &
				"@QuoteActConversionDate, " &
				"@QuoteHeader, " &
				"@ParentID, " &
				"@RevisionNo, " &
				"@RevisionIsActive)"

			' Each call opens a fresh connection from the global connection string. The Using
			' blocks dispose the connection and commands even when an exception leaves early.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					' Each command is allowed 30 seconds before SqlClient cancels it and throws,
					' which lands in the generic Catch below.
					scCommand.CommandTimeout = 30
					' Values go to the parameters exactly as the row holds them, with no
					' Nothing-to-DBNull step like the one in Insert. An empty field must therefore
					' already be DBNull, because a parameter whose Value is Nothing counts as not
					' supplied and the INSERT fails.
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
					' SmallInt takes a value from -32768 to 32767, so a stored success rate
					' outside that range fails when the command runs.
					scCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = drRow.Item(FieldNameQuoteEstSuccessRate)
					scCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteActConversionDate)
					scCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteHeader)
					scCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameParentID)
					scCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = drRow.Item(FieldNameRevisionNo)
					scCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameRevisionIsActive)
					' The row is written before the key is read. If this statement throws, the
					' identity query is never run and drRow keeps its old QuoteID.
					scCommand.ExecuteNonQuery()
				End Using
				' @@Identity is scoped to the session, so this query must run on the same open
				' connection as the INSERT. A new connection would not see the value just
				' generated.
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' ExecuteScalar's result is stored as returned, with none of the CLng
					' conversion that Insert applies.
					drRow.Item(FieldNameQuoteID) = scCommand.ExecuteScalar
				End Using
				' The connection is closed explicitly once the key is read; the enclosing Using
				' would also release it.
				scConnection.Close()
			End Using

		Catch oExc As System.Threading.ThreadAbortException
			' A thread abort is passed on as is, so the abort is not disguised as an insert error.
			Throw
		Catch oExc As Exception
			' Every other failure, including a failed Open or a timeout, becomes an
			' ApplicationException whose message names this method and the table. The original
			' exception is kept as InnerException.
			Throw New ApplicationException("clsDbqQuote.InsertAutoKeys: Error inserting record to table ""qQuote"": " & oExc.Message, oExc)
		End Try

	End Sub

	''' <summary>
	''' Writes the row with the QuoteID it already holds instead of a generated one. Nothing is read
	''' back, so drRow is left unchanged.
	''' </summary>
	Friend Shared Sub InsertManualKeys(drRow As clsDbqQuote.clsDrqQuote)

		Try

			' IDENTITY_INSERT applies to the current session, so the ON, the INSERT and the OFF
			' are sent as one batch on one connection. Sending them as separate commands on
			' different connections would reject the explicit QuoteID.
			Const strSQL As String = "SET IDENTITY_INSERT [qQuote] ON; INSERT INTO [qQuote] " &
				"([QuoteID], " &
				"[QuoteNo], " &
				"[QuoteDescription], " &
				"[QuoteDateTime], " &
				"[QuoteColourLetterHead], " &
				"[QuotePrintTermsConditions], " &
				"[QuoteIsVerbal], " &
				"[QuoteGST], " &
				"[QuoteFreight], " &
				"[QuoteProfIndemnity], " &
				"[QuoteCurrencyVariation], " &
				"[QuoteLostTo], " &
				"[qQuoteCustomerCompanyCompanyID], " &
				"[qCustomerContactContactID], " &
				"[qEmployeeContactContactID], " &
				"[QuoteIsActive], " &
				"[StageID], " &
				"[ReferralID], " &
				"[PaymentID], " &
				"[TradingNameID], " &
				"[QuoteEstConversionDate], " &
				"[QuoteEstSuccessRate], " &
				"[QuoteActConversionDate], " &
				"[QuoteHeader], " &
				"[ParentID], " &
				"[RevisionNo], " &
				"[RevisionIsActive]) " &
			"VALUES " &
				"(@QuoteID, " &
				"@QuoteNo, " &
				"@QuoteDescription, " &
				"@QuoteDateTime, " &
				"@QuoteColourLetterHead, " &
				"@QuotePrintTermsConditions, " &
				"@QuoteIsVerbal, " &
				"@QuoteGST, " &
				"@QuoteFreight, " &
				"@QuoteProfIndemnity, " &
				"@QuoteCurrencyVariation, " &
				"@QuoteLostTo, " &
				"@qQuoteCustomerCompanyCompanyID, " &
				"@qCustomerContactContactID, " &
				"@qEmployeeContactContactID, " &
				"@QuoteIsActive, " &
				"@StageID, " &
				"@ReferralID, " &
				"@PaymentID, " &
				"@TradingNameID, " &
				"@QuoteEstConversionDate, " &
				"@QuoteEstSuccessRate, " &
				"@QuoteActConversionDate, " &
				"@QuoteHeader, " &
				"@ParentID, " &
				"@RevisionNo, " &
				"@RevisionIsActive); SET IDENTITY_INSERT [qQuote] OFF"

			' As in InsertAutoKeys, this method owns its connection: it opens it here and disposes
			' of it at the end of the Using.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' The row's key is bound as BigInt. It must be a value the table will accept
					' as an explicit identity, or the INSERT raises a server error that is wrapped
					' below.
					scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow.Item(FieldNameQuoteID)
					' The remaining parameters copy the row's values with no null mapping, just as
					' InsertAutoKeys does, so empty fields must already hold DBNull.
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
					' A single execution runs the whole batch: identity insert on, the row insert,
					' then identity insert off.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch oExc As System.Threading.ThreadAbortException
			' A thread abort passes through unwrapped, the same as in InsertAutoKeys.
			Throw
		Catch oExc As Exception
			' Other failures are wrapped with the original exception kept as InnerException.
			Throw New ApplicationException("clsDbqQuote.Insert: Error inserting record to table ""qQuote"": " & oExc.Message, oExc)
		End Try

	End Sub

	''' <summary>
	''' Works on a connection the caller supplies, which must already be open. The method neither
	''' opens nor closes it, so the caller controls its lifetime and can run several statements on
	''' it. Arguments typed as Nullable or String can send NULL; the others always send a value.
	''' Returns the QuoteID generated for the new row.
	''' </summary>
	Friend Shared Function Insert(scConnection As SqlConnection, strQuoteNo As String, strQuoteDescription As String, dtQuoteDateTime As Date, blnQuoteColourLetterHead As Boolean, blnQuotePrintTermsConditions As Boolean, blnQuoteIsVerbal As Boolean, decQuoteGST As Decimal?, decQuoteFreight As Decimal?, strQuoteProfIndemnity As String, strQuoteCurrencyVariation As String, strQuoteLostTo As String, lngqQuoteCustomerCompanyCompanyID As Long, lngqCustomerContactContactID As Long, lngqEmployeeContactContactID As Long, blnQuoteIsActive As Boolean, lngStageID As Long, lngReferralID As Long, lngPaymentID As Long, lngTradingNameID As Long, dtQuoteEstConversionDate As Date?, shtQuoteEstSuccessRate As Short, dtQuoteActConversionDate As Date?, strQuoteHeader As String, lngParentID As Long?, intRevisionNo As Integer?, blnRevisionIsActive As Boolean) As Long

		Try

			Const strSQL As String = "INSERT INTO [qQuote] " &
				"([QuoteNo], " &
				"[QuoteDescription], " &
				"[QuoteDateTime], " &
				"[QuoteColourLetterHead], " &
				"[QuotePrintTermsConditions], " &
				"[QuoteIsVerbal], " &
				"[QuoteGST], " &
				"[QuoteFreight], " &
				"[QuoteProfIndemnity], " &
				"[QuoteCurrencyVariation], " &
				"[QuoteLostTo], " &
				"[qQuoteCustomerCompanyCompanyID], " &
				"[qCustomerContactContactID], " &
				"[qEmployeeContactContactID], " &
				"[QuoteIsActive], " &
				"[StageID], " &
				"[ReferralID], " &
				"[PaymentID], " &
				"[TradingNameID], " &
				"[QuoteEstConversionDate], " &
				"[QuoteEstSuccessRate], " &
				"[QuoteActConversionDate], " &
				"[QuoteHeader], " &
				"[ParentID], " &
				"[RevisionNo], " &
				"[RevisionIsActive]) " &
			"VALUES " &
				"(@QuoteNo, " &
				"@QuoteDescription, " &
				"@QuoteDateTime, " &
				"@QuoteColourLetterHead, " &
				"@QuotePrintTermsConditions, " &
				"@QuoteIsVerbal, " &
				"@QuoteGST, " &
				"@QuoteFreight, " &
				"@QuoteProfIndemnity, " &
				"@QuoteCurrencyVariation, " &
				"@QuoteLostTo, " &
				"@qQuoteCustomerCompanyCompanyID, " &
				"@qCustomerContactContactID, " &
				"@qEmployeeContactContactID, " &
				"@QuoteIsActive, " &
				"@StageID, " &
				"@ReferralID, " &
				"@PaymentID, " &
				"@TradingNameID, " &
				"@QuoteEstConversionDate, " &
				"@QuoteEstSuccessRate, " &
				"@QuoteActConversionDate, " &
				"@QuoteHeader, " &
				"@ParentID, " &
				"@RevisionNo, " &
				"@RevisionIsActive)"

			' Only the command is disposed here. The connection belongs to the caller and stays
			' open after the method returns.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' strQuoteNo has no Nothing check. A Nothing value leaves @QuoteNo unsupplied and
				' the INSERT fails.
				scCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = strQuoteNo
				' Only Nothing becomes NULL. An empty string "" is sent as an empty VarChar, so
				' the column receives '' rather than NULL.
				If strQuoteDescription Is Nothing Then
					scCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = strQuoteDescription
				End If
				' SQL Server's datetime type starts at 1 January 1753, so a Date such as
				' Date.MinValue (year 1) fails when the command runs.
				scCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = dtQuoteDateTime
				scCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = blnQuoteColourLetterHead
				scCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = blnQuotePrintTermsConditions
				scCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = blnQuoteIsVerbal
				' HasValue decides between NULL and a value. For example, decQuoteGST = Nothing
				' stores NULL, while 0D stores 0.00 in the Money column.
				If Not decQuoteGST.HasValue Then
					scCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = decQuoteGST
				End If
				If Not decQuoteFreight.HasValue Then
					scCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = decQuoteFreight
				End If
				If strQuoteProfIndemnity Is Nothing Then
					scCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = strQuoteProfIndemnity
				End If
				If strQuoteCurrencyVariation Is Nothing Then
					scCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = strQuoteCurrencyVariation
				End If
				If strQuoteLostTo Is Nothing Then
					scCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = strQuoteLostTo
				End If
				' The key columns are non-nullable Longs, so a value is always sent; an unset
				' argument arrives as 0, not NULL.
				scCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = lngqQuoteCustomerCompanyCompanyID
				scCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = lngqCustomerContactContactID
				scCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = lngqEmployeeContactContactID
				scCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = blnQuoteIsActive
				scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
				scCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
				scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
				scCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
				' An estimated conversion date with no value stores NULL. A date that has a value
				' is still subject to the 1753 lower limit.
				If Not dtQuoteEstConversionDate.HasValue Then
					scCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = dtQuoteEstConversionDate
				End If
				' A Short covers exactly the SmallInt range, so this value cannot overflow the
				' parameter.
				scCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = shtQuoteEstSuccessRate
				If Not dtQuoteActConversionDate.HasValue Then
					scCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = dtQuoteActConversionDate
				End If
				If strQuoteHeader Is Nothing Then
					scCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = strQuoteHeader
				End If
				' A ParentID with no value stores NULL instead of 0, which keeps "no parent"
				' separate from a parent numbered 0.
				If Not lngParentID.HasValue Then
					scCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = lngParentID
				End If
				' The revision number follows the same rule: NULL when it has no value, otherwise
				' the Int value.
				If Not intRevisionNo.HasValue Then
					scCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = intRevisionNo
				End If
				' RevisionIsActive is a plain Boolean, so the bit is always set to 0 or 1.
				scCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = blnRevisionIsActive
				' The INSERT must finish before the identity is read. If it throws, the identity
				' query is skipped and nothing is returned.
				scCommand.ExecuteNonQuery()
			End Using
			' This runs on the caller's connection straight after the INSERT, with no other
			' statement in between, so @@Identity still refers to this session's latest identity
			' value.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				' Assigning to the function name sets the return value. CLng converts the numeric
				' scalar to a Long, and a DBNull result would throw an InvalidCastException that
				' the Catch below wraps.
				Insert = CLng(scCommand.ExecuteScalar)
			End Using

		Catch oExc As System.Threading.ThreadAbortException
			' A thread abort passes through without wrapping.
			Throw
		Catch oExc As Exception
			' Any other error, including a conversion failure on the returned key, is rethrown as
			' an ApplicationException that keeps the original as InnerException.
			Throw New ApplicationException("clsDbqQuote.Insert: Error inserting record to table ""qQuote"": " & oExc.Message, oExc)
		End Try

	End Function

End Class
