' Writes changes to one row of the qQuote table in SQL Server, found by QuoteID, through four
' Update overloads that differ only in where the new values come from: typed arguments, a row
' object, a caller-built set of SqlParameter objects, or typed arguments run inside a caller's
' SqlTransaction. Each overload builds a parameterised UPDATE, runs it once with ExecuteNonQuery
' on the connection it is given, and keeps no state between calls. The connection must already be
' open; it is neither opened nor closed here. Any failure other than a thread abort is rethrown as
' an ApplicationException with the original kept as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuote

#Region " Field Name Constants "

#End Region

#Region " Table Update "

	''' <summary>
	''' Update a record in the database table using the primary key to locate the record.
	''' </summary>
	''' <remarks>The primary key fields are used to locate the row to update and will not be updated by this method.</remarks>
	''' <exception cref="ApplicationException">If there is any error while updating the row.</exception>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngQuoteID As Long, ByVal strQuoteNo As String, ByVal strQuoteDescription As String, ByVal dtQuoteDateTime As Date, ByVal blnQuoteColourLetterHead As Boolean, ByVal blnQuotePrintTermsConditions As Boolean, ByVal blnQuoteIsVerbal As Boolean, ByVal decQuoteGST As Nullable(Of Decimal), ByVal decQuoteFreight As Nullable(Of Decimal), ByVal strQuoteProfIndemnity As String, ByVal strQuoteCurrencyVariation As String, ByVal strQuoteLostTo As String, ByVal lngqQuoteCustomerCompanyCompanyID As Long, ByVal lngqCustomerContactContactID As Long, ByVal lngqEmployeeContactContactID As Long, ByVal blnQuoteIsActive As Boolean, ByVal lngStageID As Long, ByVal lngReferralID As Long, ByVal lngPaymentID As Long, ByVal lngTradingNameID As Long, ByVal dtQuoteEstConversionDate As Nullable(Of Date), ByVal shtQuoteEstSuccessRate As Short, ByVal dtQuoteActConversionDate As Nullable(Of Date), ByVal strQuoteHeader As String, ByVal lngParentID As Nullable(Of Long), ByVal intRevisionNo As Nullable(Of Integer), ByVal blnRevisionIsActive As Boolean)

		' The Try covers both building the command and running it, so a bad parameter value and a
		' server error both reach the same wrapping handler below.
		Try

			' Every non-key column is assigned on each call, so a caller changing one field must
			' still pass the current values of all the others or they are overwritten. The
			' continued piece keeps a leading space before WHERE so the two strings join into
			' valid SQL.
			Const strUpdate As String = "UPDATE [qQuote] SET [QuoteNo] = @QuoteNo, [QuoteDescription] = @QuoteDescription, [QuoteDateTime] = @QuoteDateTime, [QuoteColourLetterHead] = @QuoteColourLetterHead, [QuotePrintTermsConditions] = @QuotePrintTermsConditions, [QuoteIsVerbal] = @QuoteIsVerbal, [QuoteGST] = @QuoteGST, [QuoteFreight] = @QuoteFreight, [QuoteProfIndemnity] = @QuoteProfIndemnity, [QuoteCurrencyVariation] = @QuoteCurrencyVariation, [QuoteLostTo] = @QuoteLostTo, [qQuoteCustomerCompanyCompanyID] = @qQuoteCustomerCompanyCompanyID, [qCustomerContactContactID] = @qCustomerContactContactID, [qEmployeeContactContactID] = @qEmployeeContactContactID, [QuoteIsActive] = @QuoteIsActive, [StageID] = @StageID, [ReferralID] = @ReferralID, [PaymentID] = @PaymentID, [TradingNameID] = @TradingNameID, [QuoteEstConversionDate] = @QuoteEstConversionDate, [QuoteEstSuccessRate] = @QuoteEstSuccessRate, [QuoteActConversionDate] = @QuoteActConversionDate, [QuoteHeader] = @QuoteHeader, [ParentID] = @ParentID, [RevisionNo] = @RevisionNo, [RevisionIsActive] = @RevisionIsActive" & _
			 " WHERE [QuoteID] = @QuoteID"

			' The Using block disposes the command even when ExecuteNonQuery throws, while the
			' connection stays open and remains the caller's. No transaction is attached, so this
			' fails if scConnection has a pending local transaction, because SqlClient then
			' requires every command on it to carry that transaction; use the transaction overload
			' in that case.
			Using sqlUpdateCommand As New SqlClient.SqlCommand(strUpdate, scConnection)

				' Thirty seconds matches the SqlCommand default; a slower update raises a timeout
				' SqlException, which reaches the caller wrapped in ApplicationException.
				sqlUpdateCommand.CommandTimeout = 30

				' Parameters are bound by name, so the order they are added in does not have to
				' match the order of placeholders in the SQL text.
				sqlUpdateCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				' strQuoteNo is bound as given, without the Nothing-to-DBNull mapping used for the
				' optional string columns below.
				sqlUpdateCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = strQuoteNo
				' For optional columns, Nothing becomes DBNull.Value, which SqlClient sends as SQL
				' NULL; a parameter whose Value is left as Nothing is treated as not supplied
				' instead.
				If (strQuoteDescription Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = strQuoteDescription
				End If
				' SqlDbType.DateTime covers a narrower range than the .NET Date type, so an unset
				' Date such as Date.MinValue is rejected when the command runs and surfaces as
				' ApplicationException.
				sqlUpdateCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = dtQuoteDateTime
				sqlUpdateCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = blnQuoteColourLetterHead
				sqlUpdateCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = blnQuotePrintTermsConditions
				sqlUpdateCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = blnQuoteIsVerbal
				' For a Nullable(Of Decimal), Is Nothing is true when it has no value; otherwise
				' the Decimal it holds is sent to the money column.
				If (decQuoteGST Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = decQuoteGST
				End If
				If (decQuoteFreight Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = decQuoteFreight
				End If
				If (strQuoteProfIndemnity Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = strQuoteProfIndemnity
				End If
				If (strQuoteCurrencyVariation Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = strQuoteCurrencyVariation
				End If
				If (strQuoteLostTo Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = strQuoteLostTo
				End If
				' The company, contact and lookup IDs are plain Long arguments, so these columns
				' always receive a number and this overload cannot write NULL to them.
				sqlUpdateCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = lngqQuoteCustomerCompanyCompanyID
				sqlUpdateCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = lngqCustomerContactContactID
				sqlUpdateCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = lngqEmployeeContactContactID
				sqlUpdateCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = blnQuoteIsActive
				sqlUpdateCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
				sqlUpdateCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
				sqlUpdateCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
				sqlUpdateCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
				' Both conversion dates are optional: a Nullable(Of Date) without a value stores
				' NULL, and one with a value is subject to the same DateTime range as
				' QuoteDateTime.
				If (dtQuoteEstConversionDate Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = dtQuoteEstConversionDate
				End If
				' Short maps exactly onto SmallInt, so any value the argument can hold fits the
				' parameter type.
				sqlUpdateCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = shtQuoteEstSuccessRate
				If (dtQuoteActConversionDate Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = dtQuoteActConversionDate
				End If
				If (strQuoteHeader Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = strQuoteHeader
				End If
				' ParentID and RevisionNo are the only nullable numeric columns here; leaving
				' either argument without a value writes NULL.
				If (lngParentID Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = lngParentID
				End If
				If (intRevisionNo Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = intRevisionNo
				End If
				sqlUpdateCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = blnRevisionIsActive

				' The affected-row count returned is discarded, so a QuoteID that matches no row
				' completes silently with nothing changed.
				sqlUpdateCommand.ExecuteNonQuery()

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			' Do not log this exception.
			Throw

		Catch ex As Exception

			' The earlier catch lets ThreadAbortException pass through unwrapped; everything else
			' gets the method prefix, with ex.Message folded into the new text and ex kept as
			' InnerException so the SqlException details and stack stay available.
			Throw New ApplicationException("clsDbqQuote.Update: Error updating record in table ""qQuote"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Update a record in the database table using the values from DataRow drRow to create the SQL for the update.
	''' </summary>
	''' <remarks>The primary key fields are used to locate the row to update and will not be updated by this method.</remarks>
	''' <exception cref="ApplicationException">If there is any error while updating the row.</exception>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbqQuote.clsDrqQuote)

		' Same flow as the typed overload; only the source of the values differs.
		Try

			' The SQL text is identical to the other fixed overloads, so adding or renaming a
			' column means changing each constant string and each parameter list that follows it.
			Const strUpdate As String = "UPDATE [qQuote] SET [QuoteNo] = @QuoteNo, [QuoteDescription] = @QuoteDescription, [QuoteDateTime] = @QuoteDateTime, [QuoteColourLetterHead] = @QuoteColourLetterHead, [QuotePrintTermsConditions] = @QuotePrintTermsConditions, [QuoteIsVerbal] = @QuoteIsVerbal, [QuoteGST] = @QuoteGST, [QuoteFreight] = @QuoteFreight, [QuoteProfIndemnity] = @QuoteProfIndemnity, [QuoteCurrencyVariation] = @QuoteCurrencyVariation, [QuoteLostTo] = @QuoteLostTo, [qQuoteCustomerCompanyCompanyID] = @qQuoteCustomerCompanyCompanyID, [qCustomerContactContactID] = @qCustomerContactContactID, [qEmployeeContactContactID] = @qEmployeeContactContactID, [QuoteIsActive] = @QuoteIsActive, [StageID] = @StageID, [ReferralID] = @ReferralID, [PaymentID] = @PaymentID, [TradingNameID] = @TradingNameID, [QuoteEstConversionDate] = @QuoteEstConversionDate, [QuoteEstSuccessRate] = @QuoteEstSuccessRate, [QuoteActConversionDate] = @QuoteActConversionDate, [QuoteHeader] = @QuoteHeader, [ParentID] = @ParentID, [RevisionNo] = @RevisionNo, [RevisionIsActive] = @RevisionIsActive" & _
			 " WHERE [QuoteID] = @QuoteID"

			Using sqlUpdateCommand As New SqlClient.SqlCommand(strUpdate, scConnection)

				sqlUpdateCommand.CommandTimeout = 30

				' Every value, including the key, is read from drRow by column name through the
				' FieldName constants and bound exactly as drRow.Item returns it, with no Nothing
				' checks; a DBNull.Value held in the row is therefore sent as NULL directly. The
				' row's own QuoteID value selects the target row.
				sqlUpdateCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow.Item(FieldNameQuoteID)
				sqlUpdateCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteNo)
				sqlUpdateCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteDescription)
				sqlUpdateCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteDateTime)
				sqlUpdateCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = drRow.Item(FieldNameQuoteColourLetterHead)
				sqlUpdateCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = drRow.Item(FieldNameQuotePrintTermsConditions)
				sqlUpdateCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = drRow.Item(FieldNameQuoteIsVerbal)
				' Nothing is converted here, so a stored object that cannot be converted to the
				' declared SqlDbType fails at ExecuteNonQuery and is wrapped below.
				sqlUpdateCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteGST)
				sqlUpdateCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteFreight)
				sqlUpdateCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteProfIndemnity)
				sqlUpdateCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteCurrencyVariation)
				sqlUpdateCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteLostTo)
				sqlUpdateCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNameqQuoteCustomerCompanyCompanyID)
				sqlUpdateCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameqCustomerContactContactID)
				sqlUpdateCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameqEmployeeContactContactID)
				sqlUpdateCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameQuoteIsActive)
				sqlUpdateCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow.Item(FieldNameStageID)
				sqlUpdateCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow.Item(FieldNameReferralID)
				sqlUpdateCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow.Item(FieldNamePaymentID)
				sqlUpdateCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow.Item(FieldNameTradingNameID)
				sqlUpdateCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteEstConversionDate)
				sqlUpdateCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = drRow.Item(FieldNameQuoteEstSuccessRate)
				sqlUpdateCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameQuoteActConversionDate)
				sqlUpdateCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteHeader)
				sqlUpdateCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameParentID)
				sqlUpdateCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = drRow.Item(FieldNameRevisionNo)
				sqlUpdateCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameRevisionIsActive)

				' As in the typed overload, zero matched rows is not treated as an error.
				sqlUpdateCommand.ExecuteNonQuery()

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			' Do not log this exception.
			Throw

		Catch ex As Exception

			' Same wrapping as the other overloads, so callers can catch ApplicationException
			' whichever overload they use.
			Throw New ApplicationException("clsDbqQuote.Update: Error updating record in table ""qQuote"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Update a record in the database table using the primary key to locate the record. Only the fields provided by the parameters will be updated.
	''' </summary>
	''' <remarks>The primary key fields are used to locate the row to update and will not be updated by this method. The names of the parameters 
	''' must match the database field names exactly including case.</remarks>
	''' <exception cref="ApplicationException">If there is any error while updating the row.</exception>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngQuoteID As Long, ByVal ParamArray aspParams() As SqlParameter)

		' strUpdate is built at run time here, unlike the constant text in the other overloads,
		' because the SET list depends on which parameters the caller passes.
		Dim strUpdate As String

		' aryFields collects one "[column] = @name" fragment per parameter, in the order the
		' caller gave them.
		Dim aryFields As New List(Of String)

		Try

			' Example: parameters named @QuoteNo and @QuoteLostTo produce "UPDATE [qQuote] SET
			' [QuoteNo] = @QuoteNo, [QuoteLostTo] = @QuoteLostTo WHERE [QuoteID] = @QuoteID". With
			' an empty ParamArray the SET list is empty, the server rejects the statement, and the
			' caller gets ApplicationException.
			For Each spParam As SqlParameter In aspParams

				' The column name is derived by stripping the '@', so a name without it is refused
				' before any SQL is sent. The ApplicationException thrown here is caught by the
				' generic handler below and wrapped again with the method prefix.
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' TrimStart removes every leading '@' to get the column name, which the brackets
				' quote as an identifier, while the placeholder keeps the full parameter name so
				' it binds to the same SqlParameter.
				aryFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' The caller must not pass a parameter named @QuoteID, since the method adds its own
			' with that name below and the key column would also land in the SET list.
			strUpdate = "UPDATE [qQuote] SET " & String.Join(", ", aryFields.ToArray()) & " WHERE [QuoteID] = @QuoteID"

			' No transaction is attached here either, so this overload cannot run on a connection
			' with a pending local transaction.
			Using sqlUpdateCommand As New SqlClient.SqlCommand(strUpdate, scConnection)

				sqlUpdateCommand.CommandTimeout = 30

				' The key parameter goes in first and the caller's parameters after it; binding is
				' by name, so this order has no effect on the SQL.
				sqlUpdateCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				' AddRange attaches the caller's SqlParameter objects to this command's
				' collection. A SqlParameter can belong to only one collection, so the same
				' instances cannot be reused in a later call; build new ones each time.
				sqlUpdateCommand.Parameters.AddRange(aspParams)

				' Only the listed columns change; every other column in the row keeps its stored
				' value, and a QuoteID with no match changes nothing and raises no error.
				sqlUpdateCommand.ExecuteNonQuery()

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			' Do not log this exception.
			Throw

		Catch ex As Exception

			' Validation failures from the loop above and server errors both arrive here and leave
			' with the same message prefix.
			Throw New ApplicationException("clsDbqQuote.Update: Error updating record in table ""qQuote"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Update a record in the database table using the primary key to locate the record. This method should only be used within a MSSQL transaction.
	''' </summary>
	''' <remarks>The primary key fields are used to locate the row to update and will not be updated by this method.</remarks>
	''' <exception cref="ApplicationException">If there is any error while updating the row.</exception>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteID As Long, ByVal strQuoteNo As String, ByVal strQuoteDescription As String, ByVal dtQuoteDateTime As Date, ByVal blnQuoteColourLetterHead As Boolean, ByVal blnQuotePrintTermsConditions As Boolean, ByVal blnQuoteIsVerbal As Boolean, ByVal decQuoteGST As Nullable(Of Decimal), ByVal decQuoteFreight As Nullable(Of Decimal), ByVal strQuoteProfIndemnity As String, ByVal strQuoteCurrencyVariation As String, ByVal strQuoteLostTo As String, ByVal lngqQuoteCustomerCompanyCompanyID As Long, ByVal lngqCustomerContactContactID As Long, ByVal lngqEmployeeContactContactID As Long, ByVal blnQuoteIsActive As Boolean, ByVal lngStageID As Long, ByVal lngReferralID As Long, ByVal lngPaymentID As Long, ByVal lngTradingNameID As Long, ByVal dtQuoteEstConversionDate As Nullable(Of Date), ByVal shtQuoteEstSuccessRate As Short, ByVal dtQuoteActConversionDate As Nullable(Of Date), ByVal strQuoteHeader As String, ByVal lngParentID As Nullable(Of Long), ByVal intRevisionNo As Nullable(Of Integer), ByVal blnRevisionIsActive As Boolean)

		' Same steps as the first typed overload, except that the command is enlisted in
		' stTransaction.
		Try

			Const strUpdate As String = "UPDATE [qQuote] SET [QuoteNo] = @QuoteNo, [QuoteDescription] = @QuoteDescription, [QuoteDateTime] = @QuoteDateTime, [QuoteColourLetterHead] = @QuoteColourLetterHead, [QuotePrintTermsConditions] = @QuotePrintTermsConditions, [QuoteIsVerbal] = @QuoteIsVerbal, [QuoteGST] = @QuoteGST, [QuoteFreight] = @QuoteFreight, [QuoteProfIndemnity] = @QuoteProfIndemnity, [QuoteCurrencyVariation] = @QuoteCurrencyVariation, [QuoteLostTo] = @QuoteLostTo, [qQuoteCustomerCompanyCompanyID] = @qQuoteCustomerCompanyCompanyID, [qCustomerContactContactID] = @qCustomerContactContactID, [qEmployeeContactContactID] = @qEmployeeContactContactID, [QuoteIsActive] = @QuoteIsActive, [StageID] = @StageID, [ReferralID] = @ReferralID, [PaymentID] = @PaymentID, [TradingNameID] = @TradingNameID, [QuoteEstConversionDate] = @QuoteEstConversionDate, [QuoteEstSuccessRate] = @QuoteEstSuccessRate, [QuoteActConversionDate] = @QuoteActConversionDate, [QuoteHeader] = @QuoteHeader, [ParentID] = @ParentID, [RevisionNo] = @RevisionNo, [RevisionIsActive] = @RevisionIsActive" & _
			 " WHERE [QuoteID] = @QuoteID"

			' stTransaction must have been started on scConnection, since SqlClient rejects a
			' command whose transaction belongs to another connection. The change becomes
			' permanent only when the caller commits; this method neither commits nor rolls back.
			Using sqlUpdateCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)

				sqlUpdateCommand.CommandTimeout = 30

				' Values and null handling mirror the first overload one for one, so the same
				' ranges and the same NULL rules apply.
				sqlUpdateCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				sqlUpdateCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = strQuoteNo
				If (strQuoteDescription Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = strQuoteDescription
				End If
				sqlUpdateCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = dtQuoteDateTime
				sqlUpdateCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = blnQuoteColourLetterHead
				sqlUpdateCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = blnQuotePrintTermsConditions
				sqlUpdateCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = blnQuoteIsVerbal
				If (decQuoteGST Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = decQuoteGST
				End If
				If (decQuoteFreight Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = decQuoteFreight
				End If
				If (strQuoteProfIndemnity Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = strQuoteProfIndemnity
				End If
				If (strQuoteCurrencyVariation Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = strQuoteCurrencyVariation
				End If
				If (strQuoteLostTo Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = strQuoteLostTo
				End If
				sqlUpdateCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = lngqQuoteCustomerCompanyCompanyID
				sqlUpdateCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = lngqCustomerContactContactID
				sqlUpdateCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = lngqEmployeeContactContactID
				sqlUpdateCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = blnQuoteIsActive
				sqlUpdateCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
				sqlUpdateCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
				sqlUpdateCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
				sqlUpdateCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
				If (dtQuoteEstConversionDate Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = dtQuoteEstConversionDate
				End If
				sqlUpdateCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = shtQuoteEstSuccessRate
				If (dtQuoteActConversionDate Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = dtQuoteActConversionDate
				End If
				If (strQuoteHeader Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = strQuoteHeader
				End If
				If (lngParentID Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = lngParentID
				End If
				If (intRevisionNo Is Nothing) Then
					sqlUpdateCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = System.DBNull.Value
				Else
					sqlUpdateCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = intRevisionNo
				End If
				sqlUpdateCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = blnRevisionIsActive

				' The row count is ignored here too, so a missing QuoteID leaves the transaction
				' running with no row changed.
				sqlUpdateCommand.ExecuteNonQuery()

			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			' Do not log this exception.
			Throw

		Catch ex As Exception

			' This method does not roll back stTransaction on failure; whether to roll back or
			' continue is left to the caller.
			Throw New ApplicationException("clsDbqQuote.Update: Error updating record in table ""qQuote"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

End Class
