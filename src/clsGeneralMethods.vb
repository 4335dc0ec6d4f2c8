' Shared helpers for image bytes, Crystal Reports loading, lenient number parsing and file paths.
' LoadReportDocument is the entry point for reports: it picks a data builder by report file name.
' Each builder fills a typed dsQuoteItemsReport with one header row (ReportHeaderID 1), quote rows
' tied to that header and, optionally, item rows. The period and the single quote ID come from the
' globals g_dStartDate, g_dEndDate and g_lngQuoteID, which must be set before a report is loaded.
' SQL results are copied into the typed tables by matching column names.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Text
Imports System.IO

Public Class clsGeneralMethods

    ''' <summary>
    ''' This methods reads an image and retures a byte array
    ''' </summary>
    ''' <param name="strFileName">The filename and path of image to read</param>
    Public Shared Function ReadImageToByteArray(ByVal strFileName As String) As Byte()

        Dim fsInput As FileStream = Nothing
        Dim lngFileLength As Integer
        Dim bytPicture As Byte()

        Try

            fsInput = New FileStream(strFileName, FileMode.Open, FileAccess.Read)

            Dim fInfo As New FileInfo(strFileName)
            ' The length comes from FileInfo rather than the stream. A file larger than
            ' Integer.MaxValue bytes fails the Int32 conversion and goes to ExceptionHandler.
            lngFileLength = Convert.ToInt32(fInfo.Length)
            bytPicture = New Byte(0 To lngFileLength - 1) {}
            fsInput.Read(bytPicture, 0, lngFileLength)

        Catch ex As Exception
            ExceptionHandler(ex)
        Finally
            If fsInput IsNot Nothing Then
                fsInput.Close()
            End If
        End Try

        ' If anything above throws, bytPicture was never assigned and Nothing is returned.
        Return bytPicture

    End Function

    ''' <summary>
    ''' This methods retuns an image from a byte array.
    ''' </summary>
    ''' <param name="bytePicture">The picture byte array</param>
    Public Shared Function GetImageFromByteArray(ByVal bytePicture() As Byte) As System.Drawing.Image

        Dim mStream As MemoryStream
        Dim img As Image

        Try

            mStream = New MemoryStream(bytePicture)
            img = Image.FromStream(mStream)

        Catch ex As Exception
            ExceptionHandler(ex)
        Finally
            ' On success the stream stays open, because GDI+ needs the source stream for the
            ' image's whole lifetime. It is closed only when no image was created, and in that
            ' case Nothing is returned.
            If img Is Nothing AndAlso mStream IsNot Nothing Then
                mStream.Close()
                mStream.Dispose()
            End If
        End Try

        Return img

    End Function

#Region " Report Functions "

    Public Shared Function LoadReportDocument(strReportFile As String) As ReportDocument

        Dim rpt As New ReportDocument
        Dim strReportFileName As String = ""
        Dim fInfo As FileInfo

        ' Old report files are cleared before every load, whether or not this load succeeds.
        clsMethods.DeleteOldReportFiles()
        Try
            rpt.Load(strReportFile)
            fInfo = New FileInfo(strReportFile)
            strReportFileName = fInfo.Name

            ' The data source is chosen by file name alone, ignoring the folder. The two preview
            ' layouts show the single quote in g_lngQuoteID. The listed summary layouts show
            ' active quotes dated between g_dStartDate and g_dEndDate, without item rows.
            Select Case strReportFileName
                Case "rptQuotePreview.rpt"
                    rpt.SetDataSource(GetQuoteReportData(g_lngQuoteID))
                Case "rptQuotePreview_SM.rpt"
                    rpt.SetDataSource(GetQuoteReportData(g_lngQuoteID))
                Case "rptQuoteDetails.rpt", "rptTimeframeReport.rpt", "rptReferral.rpt", "rptQuoteByEmployee.rpt", "rptForecastByMonthPercentReport.rpt", "rptForecastByPercentMonthReport.rpt", "rptForecastByWeekPercentReport.rpt", "rptForecastByPercentWeekReport.rpt"
                    rpt.SetDataSource(GetQuoteReportData(g_dStartDate, g_dEndDate, False))
                Case Else
                    Throw New Exception("Report """ & strReportFileName & """ is not supported.")
            End Select
        Catch
            ' On any failure, including an unsupported name, the partly built document is closed
            ' and disposed before the exception is rethrown, so the caller receives either a
            ' loaded report or an exception.
            rpt.Close()
            rpt.Dispose()
            Throw
        End Try

        Return rpt
    End Function

#Region " Quote Reporting "

    ''' <summary>
    ''' Gets all the Quote details Data
    ''' </summary>
    ''' <param name="lngQuoteID">The ID of the Quote</param>
    ''' <returns>Darta in the form of a DataSet</returns>
    Private Shared Function GetQuoteReportData(lngQuoteID As Long) As dsQuoteItemsReport

        ' Header and quote both use ReportHeaderID 1, which links the quote row to the single
        ' header row in the dataset.
        Dim dsReport As New dsQuoteItemsReport
        'Fill header
        FillQuoteReportHeaderData(dsReport.dtHeader, 1)
        'Fill main data
        FillQuoteReportQuoteData(dsReport.dtQuote, lngQuoteID, 1)
        'Fill items
        FillQuoteReportItemData(dsReport.dtItem, lngQuoteID)
        'Return the dataset
        Return dsReport
    End Function

    ''' <summary>
    ''' Gets the data for the summary view of the Quotes for the period specified
    ''' </summary>
    Private Shared Function GetQuoteReportData(dPeriodFrom As DateTime, dPeriodTo As DateTime, blnIncludeQuoteItems As Boolean) As dsQuoteItemsReport

        Dim dsReport As New dsQuoteItemsReport
        ' .Date drops the time from both inputs, and the upper bound is the start of the day after
        ' dPeriodTo, used exclusively. A period from day D1 to day D2 therefore selects times from
        ' the start of D1 up to, but not including, the start of D2 plus one day, so quotes from
        ' any time on the last day are included.
        Dim dsQuoteLists As DataSet
        'Get list of all the Quotes...
        dsQuoteLists = SQLHelper.ExecuteDataSet("SELECT QuoteID FROM qQuote WHERE QuoteIsActive = 1 AND QuoteDateTime >= @PeriodFrom AND QuoteDateTime < @PeriodTo", New SqlClient.SqlParameter("@PeriodFrom", dPeriodFrom.Date.ToString("yyyy-MM-dd")), New SqlClient.SqlParameter("@PeriodTo", dPeriodTo.Date.AddDays(1).ToString("yyyy-MM-dd")))
        'Fill header
        FillQuoteReportHeaderData(dsReport.dtHeader, 1)

        ' When no quote matches, the dataset still carries its header row, so the report renders
        ' with no quotes rather than failing.
        If Not dsQuoteLists Is Nothing AndAlso dsQuoteLists.Tables.Count > 0 AndAlso dsQuoteLists.Tables(0).Rows.Count > 0 Then
            For Each dr As DataRow In dsQuoteLists.Tables(0).Rows
                'Fill main data
                FillQuoteReportQuoteData(dsReport.dtQuote, CLng(dr("QuoteID")), 1)

                ' LoadReportDocument always passes False here, so summary reports carry no item
                ' rows.
                If blnIncludeQuoteItems Then
                    'Fill items
                    FillQuoteReportItemData(dsReport.dtItem, CLng(dr("QuoteID")))
                End If
            Next
        End If

        'Return the dataset
        Return dsReport
    End Function

    ''' <summary>
    ''' Fills the Quote Header details 
    ''' </summary>
    ''' <param name="dtTable">The Data Table to have the Quote details</param>
    Private Shared Sub FillQuoteReportHeaderData(ByRef dtTable As dsQuoteItemsReport.dtHeaderDataTable, lngReportHeaderID As Long)
        ' A new header row is added on each call, and callers pass 1 as its ReportHeaderID.
        Dim drQuote As dsQuoteItemsReport.dtHeaderRow = dtTable.NewdtHeaderRow

        drQuote("ReportHeaderID") = lngReportHeaderID
        ' The logo is read from Company Logo.png in the application folder on every report, and
        ' File.ReadAllBytes throws if that file is missing.
        drQuote("CompanyLogo") = File.ReadAllBytes(Path.Combine(GetAppPath(), "Company Logo.png"))
        drQuote("GSTRate") = clsDatabaseFunctions.ConfigurationGetValue("GST")
        ' PeriodFrom and PeriodTo come from the globals even for single-quote reports, not from
        ' the quote itself.
        drQuote("PeriodFrom") = g_dStartDate
        drQuote("PeriodTo") = g_dEndDate

        dtTable.Rows.Add(drQuote)
    End Sub

    ''' <summary>
    ''' Fills the Quote details 
    ''' </summary>
    ''' <param name="dtTable">The Data Table to have the Quote details</param>
    Private Shared Sub FillQuoteReportQuoteData(ByRef dtTable As dsQuoteItemsReport.dtQuoteDataTable, lngQuoteID As Long, lngReportHeaderID As Long)
        Dim dsQuoteMain As DataSet
        Dim drMain As DataRow
        Dim drQuote As dsQuoteItemsReport.dtQuoteRow
        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT")
        'Quote
        strSQL.AppendLine("qQuote.QuoteID,qQuote.QuoteNo,qQuote.QuoteDescription,qQuote.QuoteDateTime,qQuote.QuoteColourLetterHead,qQuote.QuotePrintTermsConditions,qQuote.QuoteIsVerbal,qQuoteItemTotal.QuoteTotal,qQuote.QuoteGST,qQuote.QuoteFreight,qQuote.QuoteProfIndemnity,qQuote.QuoteCurrencyVariation,qQuote.QuoteLostTo,qQuote.QuoteEstConversionDate,qQuote.QuoteEstSuccessRate,qQuote.QuoteActConversionDate,")
        'Client Company
        strSQL.AppendLine("xCompanies.CompanyID AS ClientCompanyID,xCompanies.CompanyCode AS ClientCompanyCode,xCompanies.CompanyName AS ClientCompanyName,xCompanies.CompanyABN AS ClientCompanyABN,xCompanies.CompanyDate AS ClientCompanyDate,xCompanies.CompanyNote AS ClientCompanyNote,xCompanies.CompanyWebsite AS ClientCompanyWebsite,xCompanyTypes.CompanyTypeID AS ClientCompanyTypeID,xCompanyTypes.CompanyTypeName AS ClientCompanyTypeName,")
        'Client Contact
        strSQL.AppendLine("xContactClient.ContactID AS ClientContactID,xContactClient.ContactCode AS ClientContactCode,xContactClient.ContactPosition AS ClientContactPosition,xContactClient.ContactFirstName AS ClientContactFirstName,xContactClient.ContactLastName AS ClientContactLastName,xContactClient.ContactInitials AS ClientContactInitials,xContactClient.ContactPhone1 AS ClientContactPhone1,xContactClient.ContactPhone2 AS ClientContactPhone2,xContactClient.ContactMobile AS ClientContactMobile,xContactClient.ContactFax AS ClientContactFax,xContactClient.ContactEmail AS ClientContactEmail,xContactClient.ContactNote AS ClientContactNote,xContactClient.ContactPicture AS ClientContactPicture,")
        'Employee Contact
        strSQL.AppendLine("xContactEmployee.ContactID AS EmployeeContactID,xContactEmployee.ContactCode AS EmployeeContactCode,xContactEmployee.ContactPosition AS EmployeeContactPosition,xContactEmployee.ContactFirstName AS EmployeeContactFirstName,xContactEmployee.ContactLastName AS EmployeeContactLastName,xContactEmployee.ContactInitials AS EmployeeContactInitials,xContactEmployee.ContactPhone1 AS EmployeeContactPhone1,xContactEmployee.ContactPhone2 AS EmployeeContactPhone2,xContactEmployee.ContactMobile AS EmployeeContactMobile,xContactEmployee.ContactFax AS EmployeeContactFax,xContactEmployee.ContactEmail AS EmployeeContactEmail,xContactEmployee.ContactNote AS EmployeeContactNote,xContactEmployee.ContactPicture AS EmployeeContactPicture,")
        'Stage
        strSQL.AppendLine("qStage.StageID,qStage.StageDescription,")
        'Referral
        strSQL.AppendLine("qReferral.ReferralID,qReferral.ReferralDescription,")
        'Payment
        strSQL.AppendLine("qPayment.PaymentID,qPayment.PaymentDescription,")
        'TradingName
        strSQL.AppendLine("qTradingNames.TradingNameID,qTradingNames.TradingNameCode,qTradingNames.TradingNameDescription")
        ' Every join is INNER. A quote with no item rows (and so no QuoteTotal), or one without a
        ' matching company, contact, stage, referral, payment or trading name, returns no row, and
        ' nothing is added to dtTable. QuoteTotal sums price times quantity over the quote's
        ' items; for example, items of 10 × 2 and 5 × 3 give 35. The same @QuoteID filters both
        ' the subquery and the outer query.
        strSQL.AppendLine("FROM qQuote INNER JOIN (SELECT qQuoteItem.QuoteID, SUM(qQuoteItem.QuoteItemPrice * qQuoteItem.QuoteItemQty) AS QuoteTotal FROM qQuoteItem WHERE qQuoteItem.QuoteID = @QuoteID GROUP BY qQuoteItem.QuoteID) qQuoteItemTotal ON qQuoteItemTotal.QuoteID = qQuote.QuoteID INNER JOIN xCompanies ON xCompanies.CompanyID = qQuote.qQuoteCustomerCompanyCompanyID INNER JOIN xCompanyTypes ON xCompanies.CompanyTypeID = xCompanyTypes.CompanyTypeID INNER JOIN xContacts xContactClient ON xContactClient.ContactID = qQuote.qCustomerContactContactID INNER JOIN xContacts xContactEmployee ON xContactEmployee.ContactID = qQuote.qEmployeeContactContactID INNER JOIN qStage ON qStage.StageID = qQuote.StageID INNER JOIN qReferral ON qReferral.ReferralID = qQuote.ReferralID INNER JOIN qPayment ON qPayment.PaymentID = qQuote.PaymentID INNER JOIN qTradingNames ON qTradingNames.TradingNameID = qQuote.TradingNameID")
        strSQL.AppendLine("WHERE qQuote.QuoteID = @QuoteID")

        dsQuoteMain = SQLHelper.ExecuteDataSet(strSQL.ToString(), New SqlClient.SqlParameter("@QuoteID", lngQuoteID))

        If Not dsQuoteMain Is Nothing AndAlso dsQuoteMain.Tables.Count > 0 AndAlso dsQuoteMain.Tables(0).Rows.Count > 0 Then
            drMain = dsQuoteMain.Tables(0).Rows(0) 'There can only be one!
            drQuote = dtTable.NewdtQuoteRow

            ' Values are copied by column name. A result column with no counterpart in the typed
            ' table throws, and the catch skips it so the remaining columns still copy.
            For Each dc As DataColumn In dsQuoteMain.Tables(0).Columns
                Try
                    drQuote(dc.ColumnName) = drMain.Item(dc.ColumnName)
                Catch ex As Exception
                    Debug.WriteLine("Field does not exists")
                End Try
            Next

            ' ReportHeaderID is set after the copy because the query does not return it.
            drQuote("ReportHeaderID") = lngReportHeaderID
            dtTable.Rows.Add(drQuote)
        End If

    End Sub

    ''' <summary>
    ''' Adds one typed row per item of the quote, copied by column name like
    ''' FillQuoteReportQuoteData. QuoteItemTotal is computed per item in SQL as price times
    ''' quantity; for example, 12.5 × 4 gives 50.
    ''' </summary>
    Private Shared Sub FillQuoteReportItemData(ByRef dtTable As dsQuoteItemsReport.dtItemDataTable, lngQuoteID As Long)
        Dim dsItem As DataSet
        Dim drMain As DataRow
        Dim drItem As dsQuoteItemsReport.dtItemRow

        dsItem = SQLHelper.ExecuteDataSet("SELECT qQuote.QuoteID, qQuoteItem.QuoteItemID, qQuoteItem.QuoteItemDescription, qQuoteItem.QuoteItemPrice, qQuoteItem.QuoteItemQty, qQuoteItem.Notes, qQuoteItem.QuoteItemPrice * qQuoteItem.QuoteItemQty AS QuoteItemTotal, qItem.ItemID, qItem.ItemCode, qItem.ItemIsTaxable, qWarranty.WarrantyID, qWarranty.WarrantyDescription, qLeadTime.LeadTimeID, qLeadTime.LeadTimeDescription, qQuoteSection.QuoteSectionID, qQuoteSection.QuoteSectionDesc, qQuoteSection.QuoteSectionSubTotal, qQuoteSection.QuoteSectionCode, qQuoteSection.HideQuoteItemPrice FROM qQuote INNER JOIN qQuoteItem ON qQuote.QuoteID = qQuoteItem.QuoteID INNER JOIN qItem ON qItem.ItemID = qQuoteItem.ItemID INNER JOIN qWarranty ON qItem.WarrantyID = qWarranty.WarrantyID INNER JOIN qLeadTime ON qLeadTime.LeadTimeID = qQuoteItem.qLeadLeadTimeID INNER JOIN qQuoteSection ON qQuoteSection.QuoteSectionID = qQuoteItem.QuoteSectionID WHERE qQuote.QuoteID = @QuoteID", New SqlClient.SqlParameter("@QuoteID", lngQuoteID))

        ' A quote with no items adds nothing. Neither does an item lacking a matching item,
        ' warranty, lead time or section through the inner joins.
        If Not dsItem Is Nothing AndAlso dsItem.Tables.Count > 0 AndAlso dsItem.Tables(0).Rows.Count > 0 Then
            For Each drMain In dsItem.Tables(0).Rows
                drItem = dtTable.NewdtItemRow

                For Each dc As DataColumn In dsItem.Tables(0).Columns
                    Try
                        Dim strColumnName = dc.ColumnName
                        drItem(strColumnName) = drMain.Item(strColumnName)
                    Catch ex As Exception
                        Debug.WriteLine("Field does not exists")
                    End Try
                Next

                ' A row the table refuses, for example on a constraint, is written to debug output
                ' and skipped so the quote's other items still load.
                Try
                    dtTable.Rows.Add(drItem)
                Catch ex As Exception
                    Debug.WriteLine($"Adding Quote Item to Report data: {ex.Message}")
                End Try
            Next
        End If

    End Sub

#End Region

#End Region

#Region " Custom Conversions "

    ''' <summary>
    ''' Returns 0 for any input Integer.Parse rejects, including Nothing, non-numeric text and
    ''' values outside the Integer range, so a parsed "0" and a failure look the same.
    ''' </summary>
    Public Shared Function ConvertToInteger(str As String) As Integer
        Dim i As Integer = 0

        Try
            i = Integer.Parse(str)
        Catch ex As Exception

        End Try

        Return i
    End Function

    ''' <summary>
    ''' Returns -1 when TryParse fails, replacing the 0 that TryParse leaves in l, so a genuine "-1"
    ''' input looks the same as a failure.
    ''' </summary>
    Public Shared Function ConvertToLong(str As String) As Long
        Dim l As Long = -1
        Try

            If Not Long.TryParse(str, l) Then
                Return -1
            End If
        Catch ex As Exception

        End Try
        Return l
    End Function

    ''' <summary>
    ''' Double.Parse follows the current culture's number format, and any rejected input, including
    ''' Nothing, returns 0.
    ''' </summary>
    Public Shared Function ConvertToDouble(str As String) As Double
        Dim d As Double = 0

        Try
            d = Double.Parse(str)
        Catch ex As Exception

        End Try

        Return d
    End Function

    ''' <summary>
    ''' Same rule as ConvertToDouble: the parse follows the current culture, and any failure returns
    ''' 0.
    ''' </summary>
    Public Shared Function ConvertToDecimal(str As String) As Decimal
        Dim d As Decimal = 0
        Try
            d = Decimal.Parse(str)
        Catch ex As Exception

        End Try

        Return d
    End Function
#End Region

#Region " IO Functions "

    ''' <summary>
    ''' Each character the platform reports as invalid in a file name is replaced with an
    ''' underscore, and path separators are among those characters, so the result is a bare name
    ''' rather than a path. For example, "a/b:c" becomes "a_b_c" on Windows. A Nothing input throws
    ''' on the first Replace.
    ''' </summary>
    Public Shared Function SanitizeFileName(strFileName As String) As String

        Dim invalidFileChars As List(Of Char) = New List(Of Char)
        Dim strSanitizedFileName As String = strFileName

        invalidFileChars.AddRange(System.IO.Path.GetInvalidFileNameChars())

        For Each character As Char In invalidFileChars
            strSanitizedFileName = strSanitizedFileName.Replace(character, "_"c)
        Next

        Return strSanitizedFileName

    End Function

    ''' <summary>
    ''' Returns the folder holding the executing assembly, which FillQuoteReportHeaderData uses to
    ''' find the logo file.
    ''' </summary>
    Public Shared Function GetAppPath() As String

        Return New IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).DirectoryName

    End Function

#End Region

End Class
