' Data access for the qQuote table: paired constants give each column's name and SqlDbType, and
' two Insert overloads each write one row through a parameterised INSERT on a new connection
' opened from g_strConnectionString. The Function overload lets the database assign QuoteID, then
' reads the new key back with SELECT @@Identity on the same open connection, so that query must
' follow the insert before the connection closes. The Sub overload takes QuoteID from the caller
' instead. Both send SQL NULL for a Nothing optional argument, and wrap any failure other than a
' thread abort in an ApplicationException.
Option Explicit On
Option Infer Off
Option Strict On

#Region "Imports"

Imports System.Data.SqlClient
Imports System.Threading

#End Region

Partial Friend NotInheritable Class clsDbqQuote

#Region "Field Definitions"

	''' <summary>
	''' Each column has a name constant and a type constant. The Insert overloads write the same
	''' SqlDbType values as literals instead of reading these constants, so a type change has to be
	''' made here and in both overloads.
	''' </summary>
	Public Const FieldNameQuoteID As String = "QuoteID"
	Public Const FieldTypeQuoteID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameQuoteNo As String = "QuoteNo"
	Public Const FieldTypeQuoteNo As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameQuoteDescription As String = "QuoteDescription"
	Public Const FieldTypeQuoteDescription As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameQuoteDateTime As String = "QuoteDateTime"
	Public Const FieldTypeQuoteDateTime As SqlDbType = SqlDbType.DateTime

	Public Const FieldNameQuoteColourLetterHead As String = "QuoteColourLetterHead"
	Public Const FieldTypeQuoteColourLetterHead As SqlDbType = SqlDbType.Bit

	Public Const FieldNameQuotePrintTermsConditions As String = "QuotePrintTermsConditions"
	Public Const FieldTypeQuotePrintTermsConditions As SqlDbType = SqlDbType.Bit

	Public Const FieldNameQuoteIsVerbal As String = "QuoteIsVerbal"
	Public Const FieldTypeQuoteIsVerbal As SqlDbType = SqlDbType.Bit

	''' <summary>
	''' The two Money columns arrive in Insert as Decimal?, so either can be stored as NULL.
	''' </summary>
	Public Const FieldNameQuoteGST As String = "QuoteGST"
	Public Const FieldTypeQuoteGST As SqlDbType = SqlDbType.Money

	Public Const FieldNameQuoteFreight As String = "QuoteFreight"
	Public Const FieldTypeQuoteFreight As SqlDbType = SqlDbType.Money

	Public Const FieldNameQuoteProfIndemnity As String = "QuoteProfIndemnity"
	Public Const FieldTypeQuoteProfIndemnity As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameQuoteCurrencyVariation As String = "QuoteCurrencyVariation"
	Public Const FieldTypeQuoteCurrencyVariation As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameQuoteLostTo As String = "QuoteLostTo"
	Public Const FieldTypeQuoteLostTo As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' The three q-prefixed columns are BigInt keys. Insert takes them as plain Long, so a value is
	''' always written and never NULL.
	''' </summary>
	Public Const FieldNameqQuoteCustomerCompanyCompanyID As String = "qQuoteCustomerCompanyCompanyID"
	Public Const FieldTypeqQuoteCustomerCompanyCompanyID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameqCustomerContactContactID As String = "qCustomerContactContactID"
	Public Const FieldTypeqCustomerContactContactID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameqEmployeeContactContactID As String = "qEmployeeContactContactID"
	Public Const FieldTypeqEmployeeContactContactID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameQuoteIsActive As String = "QuoteIsActive"
	Public Const FieldTypeQuoteIsActive As SqlDbType = SqlDbType.Bit

	Public Const FieldNameStageID As String = "StageID"
	Public Const FieldTypeStageID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameReferralID As String = "ReferralID"
	Public Const FieldTypeReferralID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNamePaymentID As String = "PaymentID"
	Public Const FieldTypePaymentID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameTradingNameID As String = "TradingNameID"
	Public Const FieldTypeTradingNameID As SqlDbType = SqlDbType.BigInt

	''' <summary>
	''' Both conversion dates arrive in Insert as Date? and may be NULL. QuoteDateTime arrives as a
	''' plain Date and always has a value.
	''' </summary>
	Public Const FieldNameQuoteEstConversionDate As String = "QuoteEstConversionDate"
	Public Const FieldTypeQuoteEstConversionDate As SqlDbType = SqlDbType.DateTime

	''' <summary>
	''' SmallInt matches the Short argument in Insert, so any Short from -32768 to 32767 fits the
	''' column as it is.
	''' </summary>
	Public Const FieldNameQuoteEstSuccessRate As String = "QuoteEstSuccessRate"
	Public Const FieldTypeQuoteEstSuccessRate As SqlDbType = SqlDbType.SmallInt

	Public Const FieldNameQuoteActConversionDate As String = "QuoteActConversionDate"
	Public Const FieldTypeQuoteActConversionDate As SqlDbType = SqlDbType.DateTime

	Public Const FieldNameQuoteHeader As String = "QuoteHeader"
	Public Const FieldTypeQuoteHeader As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' ParentID and RevisionNo arrive in Insert as nullable values and may be stored as NULL.
	''' RevisionIsActive is a plain Boolean and always has a value.
	''' </summary>
	Public Const FieldNameParentID As String = "ParentID"
	Public Const FieldTypeParentID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameRevisionNo As String = "RevisionNo"
	Public Const FieldTypeRevisionNo As SqlDbType = SqlDbType.Int

	Public Const FieldNameRevisionIsActive As String = "RevisionIsActive"
	Public Const FieldTypeRevisionIsActive As SqlDbType = SqlDbType.Bit

#End Region

#Region "Insert"

	''' <summary>
	''' Inserts one row and lets the table generate QuoteID. It runs the INSERT, then queries the
	''' identity value on the same connection, and returns that value as the new key.
	''' </summary>
	Friend Shared Function Insert(ByVal strQuoteNo As String, ByVal strQuoteDescription As String, ByVal dtQuoteDateTime As Date, ByVal blnQuoteColourLetterHead As Boolean, ByVal blnQuotePrintTermsConditions As Boolean, ByVal blnQuoteIsVerbal As Boolean, ByVal decQuoteGST As Decimal?, ByVal decQuoteFreight As Decimal?, ByVal strQuoteProfIndemnity As String, ByVal strQuoteCurrencyVariation As String, ByVal strQuoteLostTo As String, ByVal lngqQuoteCustomerCompanyCompanyID As Long, ByVal lngqCustomerContactContactID As Long, ByVal lngqEmployeeContactContactID As Long, ByVal blnQuoteIsActive As Boolean, ByVal lngStageID As Long, ByVal lngReferralID As Long, ByVal lngPaymentID As Long, ByVal lngTradingNameID As Long, ByVal dtQuoteEstConversionDate As Date?, ByVal shtQuoteEstSuccessRate As Short, ByVal dtQuoteActConversionDate As Date?, ByVal strQuoteHeader As String, ByVal lngParentID As Long?, ByVal intRevisionNo As Integer?, ByVal blnRevisionIsActive As Boolean) As Long

		Try

			' The column list and the VALUES placeholders are in the same order, and each
			' placeholder matches a parameter added below. QuoteID is left out so the database
			' assigns it.
			Const strSqlStatement As String = "INSERT INTO [qQuote] ([QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive]) VALUES (@QuoteNo, @QuoteDescription, @QuoteDateTime, @QuoteColourLetterHead, @QuotePrintTermsConditions, @QuoteIsVerbal, @QuoteGST, @QuoteFreight, @QuoteProfIndemnity, @QuoteCurrencyVariation, @QuoteLostTo, @qQuoteCustomerCompanyCompanyID, @qCustomerContactContactID, @qEmployeeContactContactID, @QuoteIsActive, @StageID, @ReferralID, @PaymentID, @TradingNameID, @QuoteEstConversionDate, @QuoteEstSuccessRate, @QuoteActConversionDate, @QuoteHeader, @ParentID, @RevisionNo, @RevisionIsActive)"

			' A new connection is opened for each call. Using disposes it even when a command
			' throws, so the catch blocks below never leave a connection open.
			Using oSqlConnection As New SqlConnection(g_strConnectionString)

				oSqlConnection.Open()

				Using oSqlCommand As New SqlCommand(strSqlStatement, oSqlConnection)

					' Each command waits at most 30 seconds before SqlClient abandons it with an
					' exception, which the general catch then wraps.
					oSqlCommand.CommandTimeout = 30

					' QuoteNo is the only string argument sent as given. No Nothing check is made
					' for it, unlike the optional strings below.
					oSqlCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = strQuoteNo
					' SqlClient sends SQL NULL only when the value is DBNull.Value, so each
					' optional argument is tested and Nothing is swapped for DBNull before it is
					' sent.
					If (strQuoteDescription Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = strQuoteDescription
					End If
					oSqlCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = dtQuoteDateTime
					oSqlCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = blnQuoteColourLetterHead
					oSqlCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = blnQuotePrintTermsConditions
					oSqlCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = blnQuoteIsVerbal
					' For a nullable Decimal, .Value unwraps the number only after the Nothing
					' test. For example, 15.5D is sent as Money 15.5, and an empty Decimal? is
					' sent as NULL.
					If (decQuoteGST Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = decQuoteGST.Value
					End If
					If (decQuoteFreight Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = decQuoteFreight.Value
					End If
					If (strQuoteProfIndemnity Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = strQuoteProfIndemnity
					End If
					If (strQuoteCurrencyVariation Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = strQuoteCurrencyVariation
					End If
					If (strQuoteLostTo Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = strQuoteLostTo
					End If
					' These Long keys have no null path. A caller passing 0 stores 0, not NULL.
					oSqlCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = lngqQuoteCustomerCompanyCompanyID
					oSqlCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = lngqCustomerContactContactID
					oSqlCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = lngqEmployeeContactContactID
					oSqlCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = blnQuoteIsActive
					oSqlCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
					oSqlCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
					oSqlCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
					oSqlCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
					' A Date? that has a value boxes to its plain Date when assigned to Value, so
					' the parameter gets an ordinary DateTime.
					If (dtQuoteEstConversionDate Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = dtQuoteEstConversionDate
					End If
					' The success rate is always sent. There is no NULL option, because the
					' argument is a plain Short.
					oSqlCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = shtQuoteEstSuccessRate
					If (dtQuoteActConversionDate Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = dtQuoteActConversionDate
					End If
					If (strQuoteHeader Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = strQuoteHeader
					End If
					' ParentID and RevisionNo follow the same pattern. A Long? or Integer? that
					' has a value boxes to its underlying number.
					If (lngParentID Is Nothing) Then
						oSqlCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = lngParentID
					End If
					If (intRevisionNo Is Nothing) Then
						oSqlCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = intRevisionNo
					End If
					oSqlCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = blnRevisionIsActive

					' The count of affected rows is discarded. Success is judged only by whether
					' an exception is thrown.
					oSqlCommand.ExecuteNonQuery()

				End Using

				' @@Identity returns the last identity value created in this connection's session.
				' It therefore has to run after ExecuteNonQuery and on this same connection, and a
				' new connection would not see the value.
				Using oSqlCommand As New SqlCommand("SELECT @@Identity", oSqlConnection)

					oSqlCommand.CommandTimeout = 30

					' ExecuteScalar returns an Object, and Option Strict requires the explicit
					' CLng. For example, if the row gets QuoteID 1042, the scalar 1042 becomes the
					' Long 1042 that the function returns.
					Insert = CLng(oSqlCommand.ExecuteScalar())

				End Using

				' Closing here ends the session once both commands have finished. The enclosing
				' Using would also dispose the connection.
				oSqlConnection.Close()

			End Using

		Catch oException As ThreadAbortException

			' A thread abort is rethrown unchanged, so it is not wrapped in an
			' ApplicationException by the general handler below.
			Throw

		Catch oException As Exception

			' Any other failure is wrapped with the method and table name added to the message,
			' and the original exception is kept as InnerException for callers that need the
			' SqlClient details.
			Throw New ApplicationException("clsDbqQuote.Insert: Error inserting record to table ""qQuote"": " & oException.Message, oException)

		End Try

	End Function

	''' <summary>
	''' Inserts one row with a QuoteID chosen by the caller, and returns nothing. Every other
	''' argument is handled exactly as in the Function overload, so changes to the parameters should
	''' be made in both.
	''' </summary>
	Friend Shared Sub Insert(ByVal lngQuoteID As Long, ByVal strQuoteNo As String, ByVal strQuoteDescription As String, ByVal dtQuoteDateTime As Date, ByVal blnQuoteColourLetterHead As Boolean, ByVal blnQuotePrintTermsConditions As Boolean, ByVal blnQuoteIsVerbal As Boolean, ByVal decQuoteGST As Decimal?, ByVal decQuoteFreight As Decimal?, ByVal strQuoteProfIndemnity As String, ByVal strQuoteCurrencyVariation As String, ByVal strQuoteLostTo As String, ByVal lngqQuoteCustomerCompanyCompanyID As Long, ByVal lngqCustomerContactContactID As Long, ByVal lngqEmployeeContactContactID As Long, ByVal blnQuoteIsActive As Boolean, ByVal lngStageID As Long, ByVal lngReferralID As Long, ByVal lngPaymentID As Long, ByVal lngTradingNameID As Long, ByVal dtQuoteEstConversionDate As Date?, ByVal shtQuoteEstSuccessRate As Short, ByVal dtQuoteActConversionDate As Date?, ByVal strQuoteHeader As String, ByVal lngParentID As Long?, ByVal intRevisionNo As Integer?, ByVal blnRevisionIsActive As Boolean)

		Try

			' Same statement as the other overload, with QuoteID added as the first column. Keep
			' the two column lists in step. QuoteID is an identity column, so the batch switches
			' IDENTITY_INSERT on for the insert and off again on this connection.
			Const strSqlStatement As String = "SET IDENTITY_INSERT [qQuote] ON; INSERT INTO [qQuote] ([QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive]) VALUES (@QuoteID, @QuoteNo, @QuoteDescription, @QuoteDateTime, @QuoteColourLetterHead, @QuotePrintTermsConditions, @QuoteIsVerbal, @QuoteGST, @QuoteFreight, @QuoteProfIndemnity, @QuoteCurrencyVariation, @QuoteLostTo, @qQuoteCustomerCompanyCompanyID, @qCustomerContactContactID, @qEmployeeContactContactID, @QuoteIsActive, @StageID, @ReferralID, @PaymentID, @TradingNameID, @QuoteEstConversionDate, @QuoteEstSuccessRate, @QuoteActConversionDate, @QuoteHeader, @ParentID, @RevisionNo, @RevisionIsActive); SET IDENTITY_INSERT [qQuote] OFF"

			' IDENTITY_INSERT applies to a single session, which is why ON, the INSERT and OFF are
			' all sent in one command on this one connection.
			Using oSqlConnection As New SqlConnection(g_strConnectionString)

				oSqlConnection.Open()

				' A single ExecuteNonQuery below runs the whole three-statement batch.
				Using oSqlCommand As New SqlCommand(strSqlStatement, oSqlConnection)

					oSqlCommand.CommandTimeout = 30

					' @QuoteID is BigInt, which matches FieldTypeQuoteID, and the caller's Long is
					' written into the identity column as given.
					oSqlCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
					oSqlCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = strQuoteNo
					' From here on the parameters repeat the Function overload one for one,
					' including the Nothing-to-DBNull mapping for each optional argument.
					If (strQuoteDescription Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = strQuoteDescription
					End If
					oSqlCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = dtQuoteDateTime
					oSqlCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = blnQuoteColourLetterHead
					oSqlCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = blnQuotePrintTermsConditions
					oSqlCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = blnQuoteIsVerbal
					' The Money values unwrap through .Value only when not Nothing. For example, a
					' freight of 120D is sent as 120.
					If (decQuoteGST Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = decQuoteGST.Value
					End If
					If (decQuoteFreight Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = decQuoteFreight.Value
					End If
					If (strQuoteProfIndemnity Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = strQuoteProfIndemnity
					End If
					If (strQuoteCurrencyVariation Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = strQuoteCurrencyVariation
					End If
					If (strQuoteLostTo Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = strQuoteLostTo
					End If
					' The non-nullable keys are always sent. A value of 0 reaches the table as 0.
					oSqlCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = lngqQuoteCustomerCompanyCompanyID
					oSqlCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = lngqCustomerContactContactID
					oSqlCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = lngqEmployeeContactContactID
					oSqlCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = blnQuoteIsActive
					oSqlCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
					oSqlCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
					oSqlCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
					oSqlCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
					If (dtQuoteEstConversionDate Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = dtQuoteEstConversionDate
					End If
					' The success rate is sent as SmallInt without a null path, as in the other
					' overload.
					oSqlCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = shtQuoteEstSuccessRate
					If (dtQuoteActConversionDate Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = dtQuoteActConversionDate
					End If
					If (strQuoteHeader Is Nothing) Then
						oSqlCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = strQuoteHeader
					End If
					' ParentID and RevisionNo become NULL when the caller passes Nothing, and
					' otherwise box to their numeric values.
					If (lngParentID Is Nothing) Then
						oSqlCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = lngParentID
					End If
					If (intRevisionNo Is Nothing) Then
						oSqlCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = DBNull.Value
					Else
						oSqlCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = intRevisionNo
					End If
					oSqlCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = blnRevisionIsActive

					' No identity query follows this insert, because the caller already knows the
					' key it supplied.
					oSqlCommand.ExecuteNonQuery()

				End Using

				' Closing ends the session, and the IDENTITY_INSERT setting for that session ends
				' with it.
				oSqlConnection.Close()

			End Using

		Catch oException As ThreadAbortException

			' A thread abort passes through unwrapped, as in the Function overload.
			Throw

		Catch oException As Exception

			' Uses the same message text as the Function overload, so a caller reading the message
			' cannot tell which overload failed. The inner exception still carries the SqlClient
			' error.
			Throw New ApplicationException("clsDbqQuote.Insert: Error inserting record to table ""qQuote"": " & oException.Message, oException)

		End Try

	End Sub

#End Region

End Class
