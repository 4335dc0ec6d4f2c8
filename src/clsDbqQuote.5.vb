' Writes rows of the qQuote table in SQL Server through ADO.NET. InsertManualKeys adds a row on
' the caller's open connection and transaction, and three Update overloads rewrite a row matched
' on QuoteID, each on a new connection built from g_strConnectionString. The insert and the
' row-based update read every column from a clsDrqQuote through the FieldName constants. The typed
' update turns Nothing into NULL itself, and the ParamArray update builds its SET list from the
' parameter names it is given. Every routine rethrows ThreadAbortException as it is and wraps any
' other failure in an ApplicationException that names the routine and the table.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbqQuote
	' Field name constants

	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqQuote)
		' QuoteID is in the column list, so the caller supplies the key instead of the database
		' generating it. The command joins the caller's connection and transaction, and this
		' routine never opens, closes, commits or rolls back either one. The caller must pass an
		' open connection together with the transaction that belongs to it, and must commit that
		' transaction afterwards.
		Try
			' The column list and the VALUES list name the same 27 columns in the same order.
			' Adding a column means changing both lists and adding one parameter line below.
			Dim strSql As String = "INSERT INTO [qQuote] ([QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive]) VALUES (@QuoteID, @QuoteNo, @QuoteDescription, @QuoteDateTime, @QuoteColourLetterHead, @QuotePrintTermsConditions, @QuoteIsVerbal, @QuoteGST, @QuoteFreight, @QuoteProfIndemnity, @QuoteCurrencyVariation, @QuoteLostTo, @qQuoteCustomerCompanyCompanyID, @qCustomerContactContactID, @qEmployeeContactContactID, @QuoteIsActive, @StageID, @ReferralID, @PaymentID, @TradingNameID, @QuoteEstConversionDate, @QuoteEstSuccessRate, @QuoteActConversionDate, @QuoteHeader, @ParentID, @RevisionNo, @RevisionIsActive)"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				' The limit is 30 seconds. A command that runs longer raises a SqlException, which
				' the general catch below wraps.
				scCommand.CommandTimeout = 30
				' Values go in exactly as the row returns them, with none of the Nothing-to-DBNull
				' mapping that the typed Update does. A NULL column must therefore come from the
				' row as DBNull.Value, because a parameter whose Value is Nothing is not sent at
				' all and the statement then fails.
				scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
				scCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = drRow(FieldNameQuoteNo)
				scCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = drRow(FieldNameQuoteDescription)
				scCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = drRow(FieldNameQuoteDateTime)
				scCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = drRow(FieldNameQuoteColourLetterHead)
				scCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = drRow(FieldNameQuotePrintTermsConditions)
				scCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = drRow(FieldNameQuoteIsVerbal)
				scCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = drRow(FieldNameQuoteGST)
				scCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = drRow(FieldNameQuoteFreight)
				scCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = drRow(FieldNameQuoteProfIndemnity)
				scCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = drRow(FieldNameQuoteCurrencyVariation)
				scCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = drRow(FieldNameQuoteLostTo)
				scCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = drRow(FieldNameqQuoteCustomerCompanyCompanyID)
				scCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = drRow(FieldNameqCustomerContactContactID)
				scCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = drRow(FieldNameqEmployeeContactContactID)
				scCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = drRow(FieldNameQuoteIsActive)
				scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
				scCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
				scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
				scCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow(FieldNameTradingNameID)
				scCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = drRow(FieldNameQuoteEstConversionDate)
				scCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = drRow(FieldNameQuoteEstSuccessRate)
				scCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = drRow(FieldNameQuoteActConversionDate)
				scCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = drRow(FieldNameQuoteHeader)
				scCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = drRow(FieldNameParentID)
				scCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = drRow(FieldNameRevisionNo)
				scCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = drRow(FieldNameRevisionIsActive)
				' A duplicate QuoteID or any constraint violation surfaces here as a SqlException
				' and reaches the caller wrapped.
				scCommand.ExecuteNonQuery()
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			' Listed first so that the general Exception handler below never wraps a thread abort.
			Throw
		Catch Exc As Exception
			' The original exception becomes InnerException. A caller that needs to react to a
			' specific SqlException has to inspect InnerException rather than catch the
			' SqlException directly.
			Throw New ApplicationException(("clsDbqQuote.Insert: Error inserting record to table ""qQuote"": " & Exc.Message), Exc)
		End Try
	End Sub

	''' <summary>
	''' Overwrites all 26 non-key columns of the row whose QuoteID matches. If no row matches, zero
	''' rows are affected and no error is raised, because the count from ExecuteNonQuery is
	''' discarded. Arguments of type String, Decimal?, Date?, Long? or Integer? that are Nothing
	''' become NULL. Boolean, Long, Short and Date arguments are always written as given. strQuoteNo
	''' gets no Nothing check, so it must be supplied.
	''' </summary>
	Friend Shared Sub Update(ByVal lngQuoteID As Long, ByVal strQuoteNo As String, ByVal strQuoteDescription As String, ByVal dtQuoteDateTime As Date, ByVal blnQuoteColourLetterHead As Boolean, ByVal blnQuotePrintTermsConditions As Boolean, ByVal blnQuoteIsVerbal As Boolean, ByVal decQuoteGST As Decimal?, ByVal decQuoteFreight As Decimal?, ByVal strQuoteProfIndemnity As String, ByVal strQuoteCurrencyVariation As String, ByVal strQuoteLostTo As String, ByVal lngqQuoteCustomerCompanyCompanyID As Long, ByVal lngqCustomerContactContactID As Long, ByVal lngqEmployeeContactContactID As Long, ByVal blnQuoteIsActive As Boolean, ByVal lngStageID As Long, ByVal lngReferralID As Long, ByVal lngPaymentID As Long, ByVal lngTradingNameID As Long, ByVal dtQuoteEstConversionDate As Date?, ByVal shtQuoteEstSuccessRate As Short, ByVal dtQuoteActConversionDate As Date?, ByVal strQuoteHeader As String, ByVal lngParentID As Long?, ByVal intRevisionNo As Integer?, ByVal blnRevisionIsActive As Boolean)
		Try
			Dim strSql As String = "UPDATE [qQuote] SET [QuoteNo] = @QuoteNo, [QuoteDescription] = @QuoteDescription, [QuoteDateTime] = @QuoteDateTime, [QuoteColourLetterHead] = @QuoteColourLetterHead, [QuotePrintTermsConditions] = @QuotePrintTermsConditions, [QuoteIsVerbal] = @QuoteIsVerbal, [QuoteGST] = @QuoteGST, [QuoteFreight] = @QuoteFreight, [QuoteProfIndemnity] = @QuoteProfIndemnity, [QuoteCurrencyVariation] = @QuoteCurrencyVariation, [QuoteLostTo] = @QuoteLostTo, [qQuoteCustomerCompanyCompanyID] = @qQuoteCustomerCompanyCompanyID, [qCustomerContactContactID] = @qCustomerContactContactID, [qEmployeeContactContactID] = @qEmployeeContactContactID, [QuoteIsActive] = @QuoteIsActive, [StageID] = @StageID, [ReferralID] = @ReferralID, [PaymentID] = @PaymentID, [TradingNameID] = @TradingNameID, [QuoteEstConversionDate] = @QuoteEstConversionDate, [QuoteEstSuccessRate] = @QuoteEstSuccessRate, [QuoteActConversionDate] = @QuoteActConversionDate, [QuoteHeader] = @QuoteHeader, [ParentID] = @ParentID, [RevisionNo] = @RevisionNo, [RevisionIsActive] = @RevisionIsActive WHERE [QuoteID] = @QuoteID"
			' The connection is separate from any transaction a caller holds. Its statement
			' therefore commits on its own and is not rolled back along with work done through
			' InsertManualKeys.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
					scCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = strQuoteNo
					' Nothing must be swapped for DBNull.Value, because SqlClient omits a
					' parameter whose Value is Nothing instead of sending NULL.
					If (strQuoteDescription Is Nothing) Then
						scCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = strQuoteDescription
					End If
					scCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = dtQuoteDateTime
					scCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = blnQuoteColourLetterHead
					scCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = blnQuotePrintTermsConditions
					scCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = blnQuoteIsVerbal
					' A Decimal? with no value compares as Nothing and is sent as NULL. When it
					' has a value, boxing it stores the plain Decimal in the parameter.
					If (decQuoteGST Is Nothing) Then
						scCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = decQuoteGST
					End If
					If (decQuoteFreight Is Nothing) Then
						scCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = decQuoteFreight
					End If
					If (strQuoteProfIndemnity Is Nothing) Then
						scCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = strQuoteProfIndemnity
					End If
					If (strQuoteCurrencyVariation Is Nothing) Then
						scCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = strQuoteCurrencyVariation
					End If
					If (strQuoteLostTo Is Nothing) Then
						scCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = strQuoteLostTo
					End If
					scCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = lngqQuoteCustomerCompanyCompanyID
					scCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = lngqCustomerContactContactID
					scCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = lngqEmployeeContactContactID
					scCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = blnQuoteIsActive
					scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
					scCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
					scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
					scCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
					If (dtQuoteEstConversionDate Is Nothing) Then
						scCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = dtQuoteEstConversionDate
					End If
					' A Short is not nullable, so this column always gets a value, within the
					' SmallInt range of -32768 to 32767.
					scCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = shtQuoteEstSuccessRate
					If (dtQuoteActConversionDate Is Nothing) Then
						scCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = dtQuoteActConversionDate
					End If
					If (strQuoteHeader Is Nothing) Then
						scCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = strQuoteHeader
					End If
					' ParentID and RevisionNo can be cleared to NULL through this overload, but
					' RevisionIsActive is always written as True or False.
					If (lngParentID Is Nothing) Then
						scCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = lngParentID
					End If
					If (intRevisionNo Is Nothing) Then
						scCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = intRevisionNo
					End If
					scCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = blnRevisionIsActive
					scCommand.ExecuteNonQuery()
				End Using
				' Closing returns the connection to the pool. If an exception skips this line,
				' disposal at End Using closes the connection instead.
				scConnection.Close()
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New ApplicationException(("clsDbqQuote.Update: Error updating record in table ""qQuote"": " & Exc.Message), Exc)
		End Try
	End Sub

	''' <summary>
	''' Does the same full overwrite as the typed overload, taking values from a row. The row's
	''' QuoteID appears only in the WHERE clause, so this overload selects the target row but never
	''' changes its key.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDrqQuote)
		Try
			Dim strSql As String = "UPDATE [qQuote] SET [QuoteNo] = @QuoteNo, [QuoteDescription] = @QuoteDescription, [QuoteDateTime] = @QuoteDateTime, [QuoteColourLetterHead] = @QuoteColourLetterHead, [QuotePrintTermsConditions] = @QuotePrintTermsConditions, [QuoteIsVerbal] = @QuoteIsVerbal, [QuoteGST] = @QuoteGST, [QuoteFreight] = @QuoteFreight, [QuoteProfIndemnity] = @QuoteProfIndemnity, [QuoteCurrencyVariation] = @QuoteCurrencyVariation, [QuoteLostTo] = @QuoteLostTo, [qQuoteCustomerCompanyCompanyID] = @qQuoteCustomerCompanyCompanyID, [qCustomerContactContactID] = @qCustomerContactContactID, [qEmployeeContactContactID] = @qEmployeeContactContactID, [QuoteIsActive] = @QuoteIsActive, [StageID] = @StageID, [ReferralID] = @ReferralID, [PaymentID] = @PaymentID, [TradingNameID] = @TradingNameID, [QuoteEstConversionDate] = @QuoteEstConversionDate, [QuoteEstSuccessRate] = @QuoteEstSuccessRate, [QuoteActConversionDate] = @QuoteActConversionDate, [QuoteHeader] = @QuoteHeader, [ParentID] = @ParentID, [RevisionNo] = @RevisionNo, [RevisionIsActive] = @RevisionIsActive WHERE [QuoteID] = @QuoteID"
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' As in InsertManualKeys, row values pass through unchanged, so NULL columns
					' must arrive as DBNull.Value.
					scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
					scCommand.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = drRow(FieldNameQuoteNo)
					scCommand.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = drRow(FieldNameQuoteDescription)
					scCommand.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = drRow(FieldNameQuoteDateTime)
					scCommand.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = drRow(FieldNameQuoteColourLetterHead)
					scCommand.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = drRow(FieldNameQuotePrintTermsConditions)
					scCommand.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = drRow(FieldNameQuoteIsVerbal)
					scCommand.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = drRow(FieldNameQuoteGST)
					scCommand.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = drRow(FieldNameQuoteFreight)
					scCommand.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = drRow(FieldNameQuoteProfIndemnity)
					scCommand.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = drRow(FieldNameQuoteCurrencyVariation)
					scCommand.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = drRow(FieldNameQuoteLostTo)
					scCommand.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = drRow(FieldNameqQuoteCustomerCompanyCompanyID)
					scCommand.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = drRow(FieldNameqCustomerContactContactID)
					scCommand.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = drRow(FieldNameqEmployeeContactContactID)
					scCommand.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = drRow(FieldNameQuoteIsActive)
					scCommand.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
					scCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
					scCommand.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
					scCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow(FieldNameTradingNameID)
					scCommand.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = drRow(FieldNameQuoteEstConversionDate)
					scCommand.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = drRow(FieldNameQuoteEstSuccessRate)
					scCommand.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = drRow(FieldNameQuoteActConversionDate)
					scCommand.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = drRow(FieldNameQuoteHeader)
					scCommand.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = drRow(FieldNameParentID)
					scCommand.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = drRow(FieldNameRevisionNo)
					scCommand.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = drRow(FieldNameRevisionIsActive)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New ApplicationException(("clsDbqQuote.Update: Error updating record in table ""qQuote"": " & Exc.Message), Exc)
		End Try
	End Sub

	Friend Shared Sub Update(ByVal lngQuoteID As Long, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSql As String
		Dim arrFields As New List(Of String)
		Try
			For Each sp As SqlParameter In aspParams
				' This exception is raised inside the Try block, so the general catch wraps it a
				' second time before it reaches the caller.
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' TrimStart strips every leading "@", so "@@Col" still becomes "[Col] = @@Col".
				' Column names go into the SQL text unchanged apart from the brackets, so each one
				' must exactly match a real column of qQuote.
				arrFields.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
			Next

			' Three parameters named @A, @B and @C give "SET [A] = @A, [B] = @B, [C] = @C".
			strSql = "UPDATE [qQuote] SET " & String.Join(", ", arrFields.ToArray) & " WHERE [QuoteID] = @QuoteID"
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' @QuoteID is added here, so callers must not also pass "@QuoteID" in
					' aspParams. Doing so would put that name in the command twice and add a
					' "[QuoteID] = @QuoteID" assignment.
					scCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
					' The caller's own SqlParameter objects join this command's collection.
					' ADO.NET allows a parameter to belong to only one collection, so these
					' objects cannot be added to another command afterwards.
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using
				' As in the other overloads, an early exception leaves closing to disposal at End
				' Using.
				scConnection.Close()
			End Using
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			' All three Update overloads use the same message text, so the call stack, not the
			' message, shows which overload failed.
			Throw New ApplicationException(("clsDbqQuote.Update: Error updating record in table ""qQuote"": " & Exc.Message), Exc)
		End Try
	End Sub

End Class
