' Loads a Crystal Reports file when the form is constructed, fills it with data and either shows
' it in the viewer control on Load or exports it to a PDF file. For rptQuotePreview.rpt it builds
' a typed dsQuoteItemsReport dataset from one header row, one quote row and the quote's item rows,
' each fetched with a parameterised query on the quote ID. Any other report file is handed to
' clsGeneralMethods.LoadReportDocument. The loaded document is kept in m_rdReport: the constructor
' creates it, Load and export use it, and export or FormClosing disposes it.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmReportViewer

#Region "Class Variables"

    ''' <summary>
    ''' Starts at -1 but is always replaced by the constructor's argument before the report is
    ''' loaded, because LoadReportDocument reads it.
    ''' </summary>
    Private m_lngQuoteID As Long = -1
    ''' <summary>
    ''' The report document owned by this form. It is released either by ExportQuoteReportToDisk,
    ''' which also sets it to Nothing, or by FormClosing.
    ''' </summary>
    Private m_rdReport As ReportDocument
    ''' <summary>
    ''' A path relative to the application folder; the constructor joins the two with Path.Combine.
    ''' </summary>
    Private m_strReportFileName As String

#End Region

#Region "Methods"

    'FillQuoteReportHeaderData
    Private Shared Sub FillQuoteReportHeaderData(ByRef dtTable As dsQuoteItemsReport.dtHeaderDataTable, lngReportHeaderID As Long)

        'declare and get new row
        Dim drNewRow As dsQuoteItemsReport.dtHeaderRow
        ' The new row is detached and follows the table's schema; it joins the table only at
        ' Rows.Add below.
        drNewRow = dtTable.NewdtHeaderRow

        'populate data
        drNewRow("ReportHeaderID") = lngReportHeaderID
        ' ReadAllBytes throws if the logo file is missing from the application folder; the
        ' exception travels up through GetQuoteReportData into LoadReportDocument's Catch.
        drNewRow("CompanyLogo") = System.IO.File.ReadAllBytes(System.IO.Path.Combine(clsGeneralMethods.GetAppPath(), "Company Logo.png"))
        ' CDbl throws if the stored GST setting is empty or not numeric, which also aborts loading
        ' the report.
        drNewRow("GSTRate") = CDbl(clsDatabaseFunctions.ConfigurationGetValue("GST")) + 0
        ' The period comes from global dates rather than from the quote, so it reflects whatever
        ' the caller last set them to.
        drNewRow("PeriodFrom") = g_dStartDate
        drNewRow("PeriodTo") = g_dEndDate

        'add row to table
        dtTable.Rows.Add(drNewRow)

    End Sub

    'FillQuoteReportQuoteData
    Private Shared Sub FillQuoteReportQuoteData(ByRef dtTable As dsQuoteItemsReport.dtQuoteDataTable, lngQuoteID As Long, lngReportHeaderID As Long)

        'get sql string
        Dim strSQL As New System.Text.StringBuilder
        ' One query returns a single flattened row. @QuoteID is used twice, once in the item-total
        ' subquery and once in the outer WHERE, from the one parameter.
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("qQuote.QuoteID,qQuote.QuoteNo,qQuote.QuoteDescription,qQuote.QuoteDateTime,qQuote.QuoteColourLetterHead,qQuote.QuotePrintTermsConditions,qQuote.QuoteIsVerbal,qQuoteItemTotal.QuoteTotal,qQuote.QuoteGST,qQuote.QuoteFreight,qQuote.QuoteProfIndemnity,qQuote.QuoteCurrencyVariation,qQuote.QuoteLostTo,qQuote.QuoteEstConversionDate,qQuote.QuoteEstSuccessRate,qQuote.QuoteActConversionDate,")
        strSQL.AppendLine("xCompanies.CompanyID AS ClientCompanyID,xCompanies.CompanyCode AS ClientCompanyCode,xCompanies.CompanyName AS ClientCompanyName,xCompanies.CompanyABN AS ClientCompanyABN,xCompanies.CompanyDate AS ClientCompanyDate,xCompanies.CompanyNote AS ClientCompanyNote,xCompanies.CompanyWebsite AS ClientCompanyWebsite,xCompanyTypes.CompanyTypeID AS ClientCompanyTypeID,xCompanyTypes.CompanyTypeName AS ClientCompanyTypeName,")
        strSQL.AppendLine("xContactClient.ContactID AS ClientContactID,xContactClient.ContactCode AS ClientContactCode,xContactClient.ContactPosition AS ClientContactPosition,xContactClient.ContactFirstName AS ClientContactFirstName,xContactClient.ContactLastName AS ClientContactLastName,xContactClient.ContactInitials AS ClientContactInitials,xContactClient.ContactPhone1 AS ClientContactPhone1,xContactClient.ContactPhone2 AS ClientContactPhone2,xContactClient.ContactMobile AS ClientContactMobile,xContactClient.ContactFax AS ClientContactFax,xContactClient.ContactEmail AS ClientContactEmail,xContactClient.ContactNote AS ClientContactNote,xContactClient.ContactPicture AS ClientContactPicture,")
        strSQL.AppendLine("xContactEmployee.ContactID AS EmployeeContactID,xContactEmployee.ContactCode AS EmployeeContactCode,xContactEmployee.ContactPosition AS EmployeeContactPosition,xContactEmployee.ContactFirstName AS EmployeeContactFirstName,xContactEmployee.ContactLastName AS EmployeeContactLastName,xContactEmployee.ContactInitials AS EmployeeContactInitials,xContactEmployee.ContactPhone1 AS EmployeeContactPhone1,xContactEmployee.ContactPhone2 AS EmployeeContactPhone2,xContactEmployee.ContactMobile AS EmployeeContactMobile,xContactEmployee.ContactFax AS EmployeeContactFax,xContactEmployee.ContactEmail AS EmployeeContactEmail,xContactEmployee.ContactNote AS EmployeeContactNote,xContactEmployee.ContactPicture AS EmployeeContactPicture,")
        strSQL.AppendLine("qStage.StageID,qStage.StageDescription,")
        strSQL.AppendLine("qReferral.ReferralID,qReferral.ReferralDescription,")
        strSQL.AppendLine("qPayment.PaymentID,qPayment.PaymentDescription,")
        strSQL.AppendLine("qTradingNames.TradingNameID,qTradingNames.TradingNameCode,qTradingNames.TradingNameDescription")
        ' Every join is INNER, so a quote with no items, or one missing a stage, referral,
        ' payment, trading name, company or contact, yields no row and no quote row is added.
        ' QuoteTotal sums price times quantity; for example, items 10 x 3 and 5 x 2 give 40.
        strSQL.AppendLine("FROM qQuote INNER JOIN (SELECT qQuoteItem.QuoteID, SUM(qQuoteItem.QuoteItemPrice * qQuoteItem.QuoteItemQty) AS QuoteTotal FROM qQuoteItem WHERE qQuoteItem.QuoteID = @QuoteID GROUP BY qQuoteItem.QuoteID) qQuoteItemTotal ON qQuoteItemTotal.QuoteID = qQuote.QuoteID INNER JOIN xCompanies ON xCompanies.CompanyID = qQuote.qQuoteCustomerCompanyCompanyID INNER JOIN xCompanyTypes ON xCompanies.CompanyTypeID = xCompanyTypes.CompanyTypeID INNER JOIN xContacts xContactClient ON xContactClient.ContactID = qQuote.qCustomerContactContactID INNER JOIN xContacts xContactEmployee ON xContactEmployee.ContactID = qQuote.qEmployeeContactContactID INNER JOIN qStage ON qStage.StageID = qQuote.StageID INNER JOIN qReferral ON qReferral.ReferralID = qQuote.ReferralID INNER JOIN qPayment ON qPayment.PaymentID = qQuote.PaymentID INNER JOIN qTradingNames ON qTradingNames.TradingNameID = qQuote.TradingNameID")
        strSQL.AppendLine("WHERE qQuote.QuoteID = @QuoteID")

        'execute datatable
        Dim dsMain As DataSet = SQLHelper.ExecuteDataSet(strSQL.ToString, New SqlClient.SqlParameter("@QuoteID", lngQuoteID))

        'get data
        If dsMain IsNot Nothing AndAlso dsMain.Tables.Count > 0 AndAlso dsMain.Tables(0).Rows.Count > 0 Then

            'get results
            Dim drResult As DataRow = dsMain.Tables(0).Rows(0)

            'declare and get new row
            Dim drNew As dsQuoteItemsReport.dtQuoteRow
            ' Only the first result row is used; the QuoteID filter should match a single quote.
            drNew = dtTable.NewdtQuoteRow

            'loop Each column
            For Each column As DataColumn In dsMain.Tables(0).Columns

                'populate data 
                Try

                    ' Values are copied by column name. If a column is missing from the typed
                    ' table or a value does not fit, the exception is swallowed and that field
                    ' keeps its default, so the copy is best effort.
                    drNew(column.ColumnName) = drResult(column.ColumnName)

                Catch ex As Exception
                    'handle error
                End Try

            Next

            'populate data
            drNew("ReportHeaderID") = lngReportHeaderID

            'add row to table
            dtTable.Rows.Add(drNew)

        End If

    End Sub

    'FillQuoteReportItemData
    Private Shared Sub FillQuoteReportItemData(ByRef dtTable As dsQuoteItemsReport.dtItemDataTable, lngQuoteID As Long)

        'get sql string
        Dim strSQL As String = "SELECT " &
            "qQuote.QuoteID, qQuoteItem.QuoteItemID, " &
            "qQuoteItem.QuoteItemDescription, qQuoteItem.QuoteItemPrice, qQuoteItem.QuoteItemQty, " &
            "qQuoteItem.Notes, qQuoteItem.QuoteItemPrice * qQuoteItem.QuoteItemQty AS QuoteItemTotal, " &
            "qItem.ItemID, qItem.ItemCode, qItem.ItemIsTaxable, " &
            "qWarranty.WarrantyID, qWarranty.WarrantyDescription, " &
            "qLeadTime.LeadTimeID, qLeadTime.LeadTimeDescription, " &
            "qQuoteSection.QuoteSectionID, qQuoteSection.QuoteSectionDesc, qQuoteSection.QuoteSectionSubTotal, qQuoteSection.QuoteSectionCode, qQuoteSection.HideQuoteItemPrice " &
            "FROM qQuote " &
            "INNER JOIN qQuoteItem ON qQuote.QuoteID = qQuoteItem.QuoteID " &
            "INNER JOIN qItem ON qItem.ItemID = qQuoteItem.ItemID " &
            "INNER JOIN qWarranty ON qItem.WarrantyID = qWarranty.WarrantyID " &
            "INNER JOIN qLeadTime ON qLeadTime.LeadTimeID = qQuoteItem.qLeadLeadTimeID " &
            "INNER JOIN qQuoteSection ON qQuoteSection.QuoteSectionID = qQuoteItem.QuoteSectionID " &
            "WHERE qQuote.QuoteID = @QuoteID"

        'execute datatable
        Dim dsMain As DataSet = SQLHelper.ExecuteDataSet(strSQL, New SqlClient.SqlParameter("@QuoteID", lngQuoteID))

        'get data
        If dsMain IsNot Nothing AndAlso dsMain.Tables.Count > 0 AndAlso dsMain.Tables(0).Rows.Count > 0 Then

            'get results
            For Each drResult As DataRow In dsMain.Tables(0).Rows

                'declare and get new row
                Dim drNew As dsQuoteItemsReport.dtItemRow
                ' One report row is created for each result row, which means one row per quote
                ' item.
                drNew = dtTable.NewdtItemRow

                ' For Each element in the schema
                For Each column As DataColumn In dsMain.Tables(0).Columns

                    'populate data 
                    Try
                        Dim strColumnName As String
                        strColumnName = column.ColumnName
                        ' This uses the same best-effort copy by name as the quote data. A failed
                        ' column is skipped silently and does not stop the remaining columns.
                        drNew(strColumnName) = drResult(strColumnName)
                    Catch ex As Exception
                        'handle error
                    End Try

                Next

                'add row to table
                Try
                    ' If adding the row fails, for example on a constraint in the typed table,
                    ' that item is dropped and the loop goes on to the next one.
                    dtTable.Rows.Add(drNew)
                Catch ex As Exception
                    'handle error
                End Try

            Next

        End If

    End Sub

    'GetQuoteReportData
    Private Function GetQuoteReportData(ByVal lngQuoteID As Long) As dsQuoteItemsReport

        ''initialise dataset
        Dim dsMain As New dsQuoteItemsReport

        'fill header data
        Dim dtHeader As dsQuoteItemsReport.dtHeaderDataTable = dsMain.dtHeader
        ' The constant 1 is passed as ReportHeaderID to both the header and quote rows, so the two
        ' rows share the same key in the dataset.
        FillQuoteReportHeaderData(dtHeader, 1)

        'fill quote data
        Dim dtQuote As dsQuoteItemsReport.dtQuoteDataTable = dsMain.dtQuote
        FillQuoteReportQuoteData(dtQuote, lngQuoteID, 1)

        'fill quote item data
        Dim dtItems As dsQuoteItemsReport.dtItemDataTable = dsMain.dtItem
        ' Items are filled even when the quote query returned no row, so the dataset can hold
        ' items with no matching quote row.
        FillQuoteReportItemData(dtItems, lngQuoteID)

        'return maindata
        Return dsMain

    End Function

    ''' <summary>
    ''' Returns a loaded document with its data set. For any file other than the quote preview, it
    ''' returns a different document than the one it created here.
    ''' </summary>
    Private Function LoadReportDocument(strReportFile As String) As ReportDocument

        ''initialise report document
        Dim rdReportDocument As New ReportDocument

        'delete old temp report files
        clsMethods.DeleteOldReportFiles()

        'load report file
        rdReportDocument.Load(strReportFile)

        ''populate with data
        Select Case New System.IO.FileInfo(strReportFile).Name
            ' The match is on the file name alone, not the folder, so any rptQuotePreview.rpt path
            ' gets the quote data for m_lngQuoteID.
            Case "rptQuotePreview.rpt"
                ' Only this exact file name gets the quote of m_lngQuoteID.
                Try
                    ' Runs all three fill methods, so a missing logo, a bad GST value or a query
                    ' error surfaces here.
                    rdReportDocument.SetDataSource(GetQuoteReportData(m_lngQuoteID))
                Catch
                    ' The half-built document is released before the exception is rethrown, so a
                    ' failing constructor leaves nothing open.
                    rdReportDocument.Dispose()
                    Throw
                End Try
            Case Else
                ' Any other report (the Reports pages set g_strReportFileName, g_dStartDate and
                ' g_dEndDate) is loaded again and filled by clsGeneralMethods.
                rdReportDocument.Dispose()
                ' The document loaded above is discarded, and the caller owns the one returned by
                ' clsGeneralMethods.
                Return clsGeneralMethods.LoadReportDocument(strReportFile)
        End Select

        'return reportdocument
        Return rdReportDocument

    End Function

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns False on any failure and leaves m_rdReport in place. Success leaves it disposed and
    ''' Nothing, so a second call fails on the Nothing reference and returns False.
    ''' </summary>
    Public Function ExportQuoteReportToDisk(strReportPDFFilePath As String) As Boolean

        Try

            'change pagesize
            m_rdReport.PrintOptions.PaperSize = PaperSize.PaperA4

            'export report
            m_rdReport.ExportToDisk(ExportFormatType.PortableDocFormat, strReportPDFFilePath)
            ' After a successful export the document is released right away, and setting the field
            ' to Nothing makes FormClosing skip it.
            m_rdReport.Dispose()
            m_rdReport = Nothing

            'return true
            Return True

        Catch ex As Exception

            'return false
            Return False

        End Try

    End Function

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The report is loaded and filled here, not on Load, so data errors surface when the form is
    ''' constructed, and ExportQuoteReportToDisk can be used without showing the form.
    ''' </summary>
    Public Sub New(lngQuoteID As Long, Optional ByVal strReportFileName As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_strReportFileName = strReportFileName
        m_lngQuoteID = lngQuoteID
        ' The file name is resolved against clsMethods.GetAppPath, while the logo path uses
        ' clsGeneralMethods.GetAppPath.
        m_rdReport = LoadReportDocument(System.IO.Path.Combine(clsMethods.GetAppPath(), m_strReportFileName))

    End Sub

#End Region

#Region "Form Events"

    'frmReportViewer_Load
    Private Sub frmReportViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            'set report source
            crvReport.ReportSource = m_rdReport
            ' Refresh makes the viewer render the document that was just assigned.
            crvReport.Refresh()

        Catch ex As Exception

            'handle error
            ExceptionHandler(ex)

        End Try

    End Sub

    'frmReportViewer_FormClosing
    Private Sub frmReportViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The null check covers the case where ExportQuoteReportToDisk has already disposed and
        ' cleared the document.
        If m_rdReport IsNot Nothing Then m_rdReport.Dispose()
    End Sub

#End Region

End Class
