' Inserts one quote record into the qQuote table over a connection the caller supplies and has
' already opened, since nothing here opens or closes it. Insert takes each column as its own
' argument and turns a Nothing string or an empty Nullable into DBNull. InsertAutoKeys and
' InsertManualKeys read the same columns from a clsDbqQuote.clsDrqQuote row through the FieldName
' keys. InsertAutoKeys leaves QuoteID out, then reads the generated key back with a second command
' on the same connection and stores it in the row. Every failure except ThreadAbortException is
' rethrown as an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuote

    ''' <summary>
    ''' Writes one complete qQuote row, QuoteID included, from separate arguments. It runs as one
    ''' statement with no transaction of its own. The caller can enlist the statement in an outer
    ''' transaction only through the connection it passes in.
    ''' </summary>
    Friend Shared Sub Insert(
        ByVal scConnection As SqlConnection,
        ByVal lngQuoteID As Long,
        ByVal strQuoteNo As String,
        ByVal strQuoteDescription As String,
        ByVal dtQuoteDateTime As Date,
        ByVal blnQuoteColourLetterHead As Boolean,
        ByVal blnQuotePrintTermsConditions As Boolean,
        ByVal blnQuoteIsVerbal As Boolean,
        ByVal decQuoteGST As Nullable(Of Decimal),
        ByVal decQuoteFreight As Nullable(Of Decimal),
        ByVal strQuoteProfIndemnity As String,
        ByVal strQuoteCurrencyVariation As String,
        ByVal strQuoteLostTo As String,
        ByVal lngqQuoteCustomerCompanyCompanyID As Long,
        ByVal lngqCustomerContactContactID As Long,
        ByVal lngqEmployeeContactContactID As Long,
        ByVal blnQuoteIsActive As Boolean,
        ByVal lngStageID As Long,
        ByVal lngReferralID As Long,
        ByVal lngPaymentID As Long,
        ByVal lngTradingNameID As Long,
        ByVal dtQuoteEstConversionDate As Nullable(Of Date),
        ByVal shtQuoteEstSuccessRate As Short,
        ByVal dtQuoteActConversionDate As Nullable(Of Date),
        ByVal strQuoteHeader As String,
        ByVal lngParentID As Nullable(Of Long),
        ByVal intRevisionNo As Nullable(Of Integer),
        ByVal blnRevisionIsActive As Boolean
    )
        ' Each @name here must match a Parameters.Add call below. A column added to this list
        ' needs its parameter added too, or the statement fails because a declared variable was
        ' never supplied.
        Const strSQL As String = "INSERT INTO [qQuote] ([QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive]) VALUES (@QuoteID, @QuoteNo, @QuoteDescription, @QuoteDateTime, @QuoteColourLetterHead, @QuotePrintTermsConditions, @QuoteIsVerbal, @QuoteGST, @QuoteFreight, @QuoteProfIndemnity, @QuoteCurrencyVariation, @QuoteLostTo, @qQuoteCustomerCompanyCompanyID, @qCustomerContactContactID, @qEmployeeContactContactID, @QuoteIsActive, @StageID, @ReferralID, @PaymentID, @TradingNameID, @QuoteEstConversionDate, @QuoteEstSuccessRate, @QuoteActConversionDate, @QuoteHeader, @ParentID, @RevisionNo, @RevisionIsActive)"

        Try
            ' Using disposes only the command. The connection stays open and belongs to the
            ' caller, so several inserts can share it.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' Timeout is in seconds. A statement that runs longer raises a SqlException, which
                ' the catch below wraps like any other failure.
                cmdToExecute.CommandTimeout = 30

                ' The caller chooses the key. A value the table refuses, such as one already in
                ' use, fails at execution and surfaces as the wrapped exception.
                cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
                ' Unlike the optional strings below, strQuoteNo gets no DBNull mapping. A Nothing
                ' here leaves the parameter without a value and the statement fails, so callers
                ' must pass a string.
                cmdToExecute.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = strQuoteNo

                ' Only Nothing becomes NULL. An empty string "" is sent as an empty VarChar value,
                ' so "no description" and "blank description" stay distinct in the table.
                If strQuoteDescription Is Nothing Then
                    cmdToExecute.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = strQuoteDescription
                End If

                ' SQL Server's DateTime type starts at 1753-01-01. Passing Date.MinValue (year 1)
                ' makes execution fail rather than store a default.
                cmdToExecute.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = dtQuoteDateTime
                cmdToExecute.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = blnQuoteColourLetterHead
                cmdToExecute.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = blnQuotePrintTermsConditions
                cmdToExecute.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = blnQuoteIsVerbal

                ' An empty Nullable is sent as NULL. A value such as 15.5 is sent as Money, which
                ' holds four decimal places.
                If decQuoteGST.HasValue = False Then
                    cmdToExecute.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = decQuoteGST
                End If

                ' Same rule as GST: Nothing means no freight figure is stored, while 0 stores an
                ' explicit zero.
                If decQuoteFreight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = decQuoteFreight
                End If

                ' This and the next two string columns follow the description rule: Nothing
                ' becomes NULL and any other string, including "", is stored as given.
                If strQuoteProfIndemnity Is Nothing Then
                    cmdToExecute.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = strQuoteProfIndemnity
                End If

                If strQuoteCurrencyVariation Is Nothing Then
                    cmdToExecute.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = strQuoteCurrencyVariation
                End If

                If strQuoteLostTo Is Nothing Then
                    cmdToExecute.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = strQuoteLostTo
                End If

                ' The ID arguments are plain Longs with no null path. A caller with no related
                ' record still sends a number, for example 0, and the table decides whether that
                ' value is accepted.
                cmdToExecute.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = lngqQuoteCustomerCompanyCompanyID
                cmdToExecute.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = lngqCustomerContactContactID
                cmdToExecute.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = lngqEmployeeContactContactID
                cmdToExecute.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = blnQuoteIsActive
                cmdToExecute.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
                cmdToExecute.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
                cmdToExecute.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = lngPaymentID
                cmdToExecute.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID

                ' The estimated and actual conversion dates are optional. An empty Nullable stores
                ' NULL, and a present date is subject to the same DateTime range as QuoteDateTime.
                If dtQuoteEstConversionDate.HasValue = False Then
                    cmdToExecute.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = dtQuoteEstConversionDate
                End If

                ' A Short always fits SmallInt (-32768 to 32767), so no range check is needed
                ' here. Any narrower limit, such as a 0 to 100 percentage, is not enforced by this
                ' method.
                cmdToExecute.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = shtQuoteEstSuccessRate

                If dtQuoteActConversionDate.HasValue = False Then
                    cmdToExecute.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = dtQuoteActConversionDate
                End If

                ' QuoteHeader follows the same Nothing-to-NULL rule as the other optional strings.
                If strQuoteHeader Is Nothing Then
                    cmdToExecute.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = strQuoteHeader
                End If

                ' ParentID and RevisionNo are the only optional numeric keys. An empty Nullable
                ' stores NULL, while a present value, even 0, is stored as that number.
                If lngParentID.HasValue = False Then
                    cmdToExecute.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = lngParentID
                End If

                If intRevisionNo.HasValue = False Then
                    cmdToExecute.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = intRevisionNo
                End If

                ' RevisionIsActive is always sent as a Bit value, never NULL.
                cmdToExecute.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = blnRevisionIsActive

                ' The affected-row count returned here is not checked. Success means only that no
                ' exception was raised.
                cmdToExecute.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it keeps its type instead of being wrapped
            ' by the general handler below. This catch must stay first for that to work.
            Throw
        Catch ex As Exception
            ' The new message puts the method and table in front of the original text. The
            ' original exception stays available as InnerException for callers that need the
            ' SqlException details.
            Throw New System.ApplicationException("clsDbqQuote.Insert: Error inserting record to table ""qQuote"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row's values without QuoteID and writes the key the database generates back into
    ''' drRow(FieldNameQuoteID). The caller's row object is therefore changed on success.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(
        ByVal scConnection As SqlConnection,
        ByVal drRow As clsDbqQuote.clsDrqQuote
    )
        ' QuoteID is absent from both the column list and the VALUES list, so the table itself
        ' must supply it. The read-back below depends on that key being an identity value.
        Const strSQL As String = "INSERT INTO [qQuote] ([QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive]) VALUES (@QuoteNo, @QuoteDescription, @QuoteDateTime, @QuoteColourLetterHead, @QuotePrintTermsConditions, @QuoteIsVerbal, @QuoteGST, @QuoteFreight, @QuoteProfIndemnity, @QuoteCurrencyVariation, @QuoteLostTo, @qQuoteCustomerCompanyCompanyID, @qCustomerContactContactID, @qEmployeeContactContactID, @QuoteIsActive, @StageID, @ReferralID, @PaymentID, @TradingNameID, @QuoteEstConversionDate, @QuoteEstSuccessRate, @QuoteActConversionDate, @QuoteHeader, @ParentID, @RevisionNo, @RevisionIsActive)"

        Try
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                ' Values pass from the row unchanged, with no Nothing-to-DBNull mapping. Empty
                ' fields in the row must already hold DBNull.Value, and each value must convert to
                ' the SqlDbType given here.
                cmdToExecute.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = drRow(FieldNameQuoteNo)
                cmdToExecute.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = drRow(FieldNameQuoteDescription)
                cmdToExecute.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = drRow(FieldNameQuoteDateTime)
                cmdToExecute.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = drRow(FieldNameQuoteColourLetterHead)
                cmdToExecute.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = drRow(FieldNameQuotePrintTermsConditions)
                cmdToExecute.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = drRow(FieldNameQuoteIsVerbal)
                cmdToExecute.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = drRow(FieldNameQuoteGST)
                cmdToExecute.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = drRow(FieldNameQuoteFreight)
                cmdToExecute.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = drRow(FieldNameQuoteProfIndemnity)
                cmdToExecute.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = drRow(FieldNameQuoteCurrencyVariation)
                cmdToExecute.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = drRow(FieldNameQuoteLostTo)
                cmdToExecute.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = drRow(FieldNameqQuoteCustomerCompanyCompanyID)
                cmdToExecute.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = drRow(FieldNameqCustomerContactContactID)
                cmdToExecute.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = drRow(FieldNameqEmployeeContactContactID)
                cmdToExecute.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = drRow(FieldNameQuoteIsActive)
                cmdToExecute.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
                cmdToExecute.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
                cmdToExecute.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
                cmdToExecute.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow(FieldNameTradingNameID)
                cmdToExecute.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = drRow(FieldNameQuoteEstConversionDate)
                cmdToExecute.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = drRow(FieldNameQuoteEstSuccessRate)
                cmdToExecute.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = drRow(FieldNameQuoteActConversionDate)
                cmdToExecute.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = drRow(FieldNameQuoteHeader)
                cmdToExecute.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = drRow(FieldNameParentID)
                cmdToExecute.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = drRow(FieldNameRevisionNo)
                cmdToExecute.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = drRow(FieldNameRevisionIsActive)

                ' The row is written before the key is read. If this statement throws, the
                ' read-back below never runs and drRow keeps its previous QuoteID.
                cmdToExecute.ExecuteNonQuery()

            End Using


            ' This second command must run on the same connection, right after the insert.
            ' @@Identity reports the last identity value produced in this session in any scope, so
            ' an identity created by a trigger fired by the insert would be returned instead of
            ' the qQuote key.
            Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmdToExecute.CommandTimeout = 30

                ' ExecuteScalar returns the identity as a boxed Decimal, because @@IDENTITY is
                ' numeric. How it is stored depends on the row's QuoteID field accepting that
                ' value.
                drRow(FieldNameQuoteID) = cmdToExecute.ExecuteScalar()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names InsertAutoKeys, so a failure in either the insert or the key
            ' read-back reports this method.
            Throw New System.ApplicationException("clsDbqQuote.InsertAutoKeys: Error inserting record to table ""qQuote"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same statement as Insert, but every value, QuoteID included, comes from the row. Nothing is
    ''' written back to drRow.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(
        ByVal scConnection As SqlConnection,
        ByVal drRow As clsDbqQuote.clsDrqQuote
    )
        Const strSQL As String = "INSERT INTO [qQuote] ([QuoteID], [QuoteNo], [QuoteDescription], [QuoteDateTime], [QuoteColourLetterHead], [QuotePrintTermsConditions], [QuoteIsVerbal], [QuoteGST], [QuoteFreight], [QuoteProfIndemnity], [QuoteCurrencyVariation], [QuoteLostTo], [qQuoteCustomerCompanyCompanyID], [qCustomerContactContactID], [qEmployeeContactContactID], [QuoteIsActive], [StageID], [ReferralID], [PaymentID], [TradingNameID], [QuoteEstConversionDate], [QuoteEstSuccessRate], [QuoteActConversionDate], [QuoteHeader], [ParentID], [RevisionNo], [RevisionIsActive]) VALUES (@QuoteID, @QuoteNo, @QuoteDescription, @QuoteDateTime, @QuoteColourLetterHead, @QuotePrintTermsConditions, @QuoteIsVerbal, @QuoteGST, @QuoteFreight, @QuoteProfIndemnity, @QuoteCurrencyVariation, @QuoteLostTo, @qQuoteCustomerCompanyCompanyID, @qCustomerContactContactID, @qEmployeeContactContactID, @QuoteIsActive, @StageID, @ReferralID, @PaymentID, @TradingNameID, @QuoteEstConversionDate, @QuoteEstSuccessRate, @QuoteActConversionDate, @QuoteHeader, @ParentID, @RevisionNo, @RevisionIsActive)"

        Try
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                ' The key is taken from the row as it stands. The caller must have set QuoteID
                ' before calling, and a DBNull there reaches the table as NULL.
                cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                cmdToExecute.Parameters.Add("@QuoteNo", SqlDbType.VarChar).Value = drRow(FieldNameQuoteNo)
                ' As in InsertAutoKeys, each field passes through untouched. A NULL column
                ' requires DBNull.Value in the row, because no conversion happens here.
                cmdToExecute.Parameters.Add("@QuoteDescription", SqlDbType.VarChar).Value = drRow(FieldNameQuoteDescription)
                cmdToExecute.Parameters.Add("@QuoteDateTime", SqlDbType.DateTime).Value = drRow(FieldNameQuoteDateTime)
                cmdToExecute.Parameters.Add("@QuoteColourLetterHead", SqlDbType.Bit).Value = drRow(FieldNameQuoteColourLetterHead)
                cmdToExecute.Parameters.Add("@QuotePrintTermsConditions", SqlDbType.Bit).Value = drRow(FieldNameQuotePrintTermsConditions)
                cmdToExecute.Parameters.Add("@QuoteIsVerbal", SqlDbType.Bit).Value = drRow(FieldNameQuoteIsVerbal)
                cmdToExecute.Parameters.Add("@QuoteGST", SqlDbType.Money).Value = drRow(FieldNameQuoteGST)
                cmdToExecute.Parameters.Add("@QuoteFreight", SqlDbType.Money).Value = drRow(FieldNameQuoteFreight)
                cmdToExecute.Parameters.Add("@QuoteProfIndemnity", SqlDbType.VarChar).Value = drRow(FieldNameQuoteProfIndemnity)
                cmdToExecute.Parameters.Add("@QuoteCurrencyVariation", SqlDbType.VarChar).Value = drRow(FieldNameQuoteCurrencyVariation)
                cmdToExecute.Parameters.Add("@QuoteLostTo", SqlDbType.VarChar).Value = drRow(FieldNameQuoteLostTo)
                cmdToExecute.Parameters.Add("@qQuoteCustomerCompanyCompanyID", SqlDbType.BigInt).Value = drRow(FieldNameqQuoteCustomerCompanyCompanyID)
                cmdToExecute.Parameters.Add("@qCustomerContactContactID", SqlDbType.BigInt).Value = drRow(FieldNameqCustomerContactContactID)
                cmdToExecute.Parameters.Add("@qEmployeeContactContactID", SqlDbType.BigInt).Value = drRow(FieldNameqEmployeeContactContactID)
                cmdToExecute.Parameters.Add("@QuoteIsActive", SqlDbType.Bit).Value = drRow(FieldNameQuoteIsActive)
                cmdToExecute.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
                cmdToExecute.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
                cmdToExecute.Parameters.Add("@PaymentID", SqlDbType.BigInt).Value = drRow(FieldNamePaymentID)
                cmdToExecute.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow(FieldNameTradingNameID)
                cmdToExecute.Parameters.Add("@QuoteEstConversionDate", SqlDbType.DateTime).Value = drRow(FieldNameQuoteEstConversionDate)
                cmdToExecute.Parameters.Add("@QuoteEstSuccessRate", SqlDbType.SmallInt).Value = drRow(FieldNameQuoteEstSuccessRate)
                cmdToExecute.Parameters.Add("@QuoteActConversionDate", SqlDbType.DateTime).Value = drRow(FieldNameQuoteActConversionDate)
                cmdToExecute.Parameters.Add("@QuoteHeader", SqlDbType.VarChar).Value = drRow(FieldNameQuoteHeader)
                cmdToExecute.Parameters.Add("@ParentID", SqlDbType.BigInt).Value = drRow(FieldNameParentID)
                cmdToExecute.Parameters.Add("@RevisionNo", SqlDbType.Int).Value = drRow(FieldNameRevisionNo)
                cmdToExecute.Parameters.Add("@RevisionIsActive", SqlDbType.Bit).Value = drRow(FieldNameRevisionIsActive)

                ' Execution happens inside the Using block, so the command is disposed whether the
                ' statement succeeds or throws. The connection is left to the caller either way.
                cmdToExecute.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are, and everything else is wrapped in the
            ' ApplicationException below, matching the other two methods.
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbqQuote.Insert: Error inserting record to table ""qQuote"": " & ex.Message, ex)
        End Try
    End Sub

End Class
