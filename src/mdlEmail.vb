' Builds a quote e-mail from a quote ID and opens it in Outlook for the user. QuoteData loads the
' quote and its related rows over one connection, and groups the quote's items into QuoteSection
' and QuoteItem objects. CompileQuoteEmailBody picks a template, fills {Prefix.Column} tags,
' renders the {QuoteTable} tag through an XSLT, turns inline image data into cid: attachments
' written to temp files, and attaches the exported PDF report. The Email.Images list is shared
' down the call chain, so the item table and the image extraction both add to it. CreateEmail
' hands the result to Outlook, and the send methods write a log entry only when that returns True.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Xml.Xsl
Imports Microsoft.Office.Interop
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Module mdlEmail
    ''' <summary>
    ''' Read-only snapshot of one quote and every row the e-mail template can reference, filled once
    ''' by the constructor.
    ''' </summary>
    Private Class QuoteData
        Private m_drQuote As clsDbqQuote.clsDrqQuote
        Private m_drCustomerCompany As clsDbxCompanies.clsDrxCompanies
        Private m_drCustomerContact As clsDbxContacts.clsDrxContacts
        Private m_drEmployee As clsDbxContacts.clsDrxContacts
        Private m_drStage As clsDbqStage.clsDrqStage
        Private m_drReferral As clsDbqReferral.clsDrqReferral
        Private m_drPaymentTerms As clsDbqPayment.clsDrqPayment
        Private m_drTradingName As clsDbqTradingNames.clsDrqTradingNames
        ''' <summary>
        ''' Holds one entry per distinct non-null section ID found on the quote's items, in the
        ''' order the items first use them.
        ''' </summary>
        Private m_lstSections As List(Of QuoteSection)
        ''' <summary>
        ''' Contact row of the logged-in user, reached through that user's user-contact link; stays
        ''' Nothing when the user has no link.
        ''' </summary>
        Private m_drUserContact As clsDbxContacts.clsDrxContacts

        Public ReadOnly Property Quote As clsDbqQuote.clsDrqQuote
            Get
                Return m_drQuote
            End Get
        End Property
        Public ReadOnly Property CustomerCompany As clsDbxCompanies.clsDrxCompanies
            Get
                Return m_drCustomerCompany
            End Get
        End Property
        Public ReadOnly Property CustomerContact As clsDbxContacts.clsDrxContacts
            Get
                Return m_drCustomerContact
            End Get
        End Property
        Public ReadOnly Property Employee As clsDbxContacts.clsDrxContacts
            Get
                Return m_drEmployee
            End Get
        End Property
        Public ReadOnly Property Stage As clsDbqStage.clsDrqStage
            Get
                Return m_drStage
            End Get
        End Property
        Public ReadOnly Property Referral As clsDbqReferral.clsDrqReferral
            Get
                Return m_drReferral
            End Get
        End Property
        Public ReadOnly Property PaymentTerms As clsDbqPayment.clsDrqPayment
            Get
                Return m_drPaymentTerms
            End Get
        End Property
        Public ReadOnly Property TradingName As clsDbqTradingNames.clsDrqTradingNames
            Get
                Return m_drTradingName
            End Get
        End Property
        Public ReadOnly Property Sections As List(Of QuoteSection)
            Get
                Return m_lstSections
            End Get
        End Property
        Public ReadOnly Property UserContact As clsDbxContacts.clsDrxContacts
            Get
                Return m_drUserContact
            End Get
        End Property
        ''' <summary>
        ''' When no quote row exists for the ID, every property except Sections stays Nothing and
        ''' Sections stays empty.
        ''' </summary>
        Public Sub New(lngQuoteID As Long)

            m_lstSections = New List(Of QuoteSection)

            'populate the quote data
            Dim lstSectionIDs As New List(Of Long)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                'Quote datarow
                m_drQuote = clsDbqQuote.GetDataRow(scConnection, lngQuoteID)
                If m_drQuote IsNot Nothing Then

                    m_drCustomerCompany = clsDbxCompanies.GetDataRow(scConnection, m_drQuote.qQuoteCustomerCompanyCompanyID)
                    m_drCustomerContact = clsDbxContacts.GetDataRow(scConnection, m_drQuote.qCustomerContactContactID)
                    m_drEmployee = clsDbxContacts.GetDataRow(scConnection, m_drQuote.qEmployeeContactContactID)

                    m_drStage = clsDbqStage.GetDataRow(scConnection, m_drQuote.StageID)
                    m_drReferral = clsDbqReferral.GetDataRow(scConnection, m_drQuote.ReferralID)
                    m_drPaymentTerms = clsDbqPayment.GetDataRow(scConnection, m_drQuote.PaymentID)
                    m_drTradingName = clsDbqTradingNames.GetDataRow(scConnection, m_drQuote.TradingNameID)

                    Dim drUserContact As clsDbqUserContact.clsDrqUserContact
                    ' Looks up the current user by the global logged-in user ID and uses the
                    ' overload without the connection, unlike the other lookups here.
                    drUserContact = clsDbqUserContact.GetDataRow(clsDbqUserContact.ParamUserID(g_lngLoggedInUserID))
                    If drUserContact IsNot Nothing Then
                        m_drUserContact = clsDbxContacts.GetDataRow(scConnection, drUserContact.ContactID)
                    End If

                    Dim dtQuoteItem As clsDbqQuoteItem.clsDtqQuoteItem = clsDbqQuoteItem.GetDataTable(scConnection, clsDbqQuoteItem.ParamQuoteID(m_drQuote.QuoteID))
                    ' Collects distinct section IDs first, so that each section is built once even
                    ' when it holds many items. Items with a null section ID join no section and
                    ' never reach the item table.
                    For Each drQuoteItem In dtQuoteItem.Rows
                        If Not drQuoteItem.IsQuoteSectionIDNull AndAlso Not lstSectionIDs.Contains(drQuoteItem.QuoteSectionID) Then lstSectionIDs.Add(drQuoteItem.QuoteSectionID)
                    Next

                    For Each lngSectionID In lstSectionIDs
                        ' Each section runs its own item query filtered by quote and section, so
                        ' items are fetched again per section.
                        m_lstSections.Add(New QuoteSection(lngQuoteID, lngSectionID, scConnection))
                    Next

                End If
                scConnection.Close()
            End Using

        End Sub
    End Class

    ''' <summary>
    ''' One titled group of quote items. A missing section row or null column falls back to an empty
    ''' description, a zero subtotal or an empty code.
    ''' </summary>
    Private Class QuoteSection
        Private m_strDesc As String
        Private m_decSubTotal As Decimal
        Private m_strCode As String
        Private m_lstItems As List(Of QuoteItem)

        Public ReadOnly Property Desc As String
            Get
                Return m_strDesc
            End Get
        End Property
        Public ReadOnly Property SubTotal As Decimal
            Get
                Return m_decSubTotal
            End Get
        End Property
        Public ReadOnly Property Code As String
            Get
                Return m_strCode
            End Get
        End Property
        Public ReadOnly Property Items As List(Of QuoteItem)
            Get
                Return m_lstItems
            End Get
        End Property

        ''' <summary>
        ''' The Long? type allows a section-less lookup; with Nothing no section row is read and
        ''' every field takes its fallback value.
        ''' </summary>
        Public Sub New(lngQuoteID As Long, lngSectionID As Long?, scConnection As SqlClient.SqlConnection)
            m_lstItems = New List(Of QuoteItem)

            Dim drSection As clsDbqQuoteSection.clsDrqQuoteSection = Nothing
            If lngSectionID IsNot Nothing Then
                drSection = clsDbqQuoteSection.GetDataRow(lngSectionID.Value)
            End If
            If drSection IsNot Nothing AndAlso Not drSection.IsQuoteSectionDescNull Then
                m_strDesc = drSection.QuoteSectionDesc
            Else
                m_strDesc = String.Empty
            End If
            If drSection IsNot Nothing AndAlso Not drSection.IsQuoteSectionSubTotalNull Then
                m_decSubTotal = drSection.QuoteSectionSubTotal
            Else
                m_decSubTotal = 0
            End If
            If drSection IsNot Nothing AndAlso Not drSection.IsQuoteSectionCodeNull Then
                m_strCode = drSection.QuoteSectionCode
            Else
                m_strCode = String.Empty
            End If

            Using dt As clsDbqQuoteItem.clsDtqQuoteItem = clsDbqQuoteItem.GetDataTable(clsDbqQuoteItem.ParamQuoteID(lngQuoteID), clsDbqQuoteItem.ParamQuoteSectionID(lngSectionID))
                For Each drQuoteItem As clsDbqQuoteItem.clsDrqQuoteItem In dt.Rows
                    m_lstItems.Add(New QuoteItem(drQuoteItem, scConnection))
                Next
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Pairs a quote-item row with its catalogue item row and, when one is set, its lead-time row.
    ''' </summary>
    Private Class QuoteItem
        Private m_drQuoteItem As clsDbqQuoteItem.clsDrqQuoteItem
        Private m_drItem As clsDbqItem.clsDrqItem
        Private m_drLeadTime As clsDbqLeadTime.clsDrqLeadTime

        Public ReadOnly Property QuoteItemRow As clsDbqQuoteItem.clsDrqQuoteItem
            Get
                Return m_drQuoteItem
            End Get
        End Property
        Public ReadOnly Property Item As clsDbqItem.clsDrqItem
            Get
                Return m_drItem
            End Get
        End Property
        Public ReadOnly Property LeadTime As clsDbqLeadTime.clsDrqLeadTime
            Get
                Return m_drLeadTime
            End Get
        End Property

        Public Sub New(drQuoteItem As clsDbqQuoteItem.clsDrqQuoteItem, scConnection As SqlClient.SqlConnection)
            m_drQuoteItem = drQuoteItem
            ' Lead time is optional; when its ID is null LeadTime stays Nothing, and the XML
            ' builder then writes "N/A" for delivery.
            If Not m_drQuoteItem.IsqLeadLeadTimeIDNull Then
                m_drLeadTime = clsDbqLeadTime.GetDataRow(m_drQuoteItem.qLeadLeadTimeID)
            End If
            m_drItem = clsDbqItem.GetDataRow(m_drQuoteItem.ItemID)
        End Sub
    End Class


    ''' <summary>
    ''' Logs the quote as sent only when Outlook accepted and displayed the draft, so a failed
    ''' Outlook step leaves no log entry.
    ''' </summary>
    Public Sub SendQuoteEmail(lngQuoteID As Long)
        Dim eEmail As Email = CompileQuoteEmailBody(lngQuoteID)

        If CreateEmail(eEmail) Then
            LogQuote(lngQuoteID)
        End If
    End Sub
    ''' <summary>
    ''' Same flow as SendQuoteEmail, but it uses the follow-up template and writes the follow-up log
    ''' message.
    ''' </summary>
    Public Sub SendFollowupEmail(lngQuoteID As Long)
        Dim eEmail As Email = CompileQuoteEmailBody(lngQuoteID, True)

        If CreateEmail(eEmail) Then
            LogFollowup(lngQuoteID)
        End If
    End Sub
    ''' <summary>
    ''' Steps run in a fixed order: template choice, {MessageBody} insertion, tag filling, image
    ''' extraction, entity conversion, and finally the subject and PDF attachment.
    ''' </summary>
    Private Function CompileQuoteEmailBody(lngQuoteID As Long, Optional blnIsFollowupEmail As Boolean = False) As Email
        'e-mail data
        Dim eEmail As New Email
        Dim qdData As New QuoteData(lngQuoteID)
        Dim strMessageBody As String
        Dim intEmailTemplateID = g_intEmailTemplateID
        ' Chooses the follow-up template ID only for follow-ups; both IDs come from globals.
        If blnIsFollowupEmail Then intEmailTemplateID = g_intEmailFollowupTemplateID

        Dim drtemplate As clsDbqMessageTemplate.clsDrqMessageTemplate = clsDbqMessageTemplate.GetDataRow(intEmailTemplateID)
        ' A template row in the database takes priority; the HTML files in the application folder
        ' are used only when no row matches the ID.
        If drtemplate IsNot Nothing Then
            strMessageBody = drtemplate.Message
        Else
            If Not blnIsFollowupEmail Then
                strMessageBody = File.ReadAllText(Path.Combine(clsGeneralMethods.GetAppPath, "EmailTemplate.html"))
            Else
                strMessageBody = File.ReadAllText(Path.Combine(clsGeneralMethods.GetAppPath, "FollowupTemplate.html"))
            End If
        End If

        If strMessageBody.Contains("{MessageBody}") Then
            ' The quote header is inserted before PopulateTags runs, so any {Prefix.Column} or
            ' {QuoteTable} tags written inside the header are filled as well.
            strMessageBody = strMessageBody.Replace("{MessageBody}", qdData.Quote.QuoteHeader)
        End If

        ' Item images from the quote table are added to eEmail.Images here, before the inline
        ' images found in the next step.
        strMessageBody = PopulateTags(strMessageBody, qdData, eEmail.Images)

        'conversions for bad characters
        strMessageBody = ExtractEmbeddedImages(strMessageBody, eEmail.Images)
        strMessageBody = ConvertEntities(strMessageBody)

        eEmail.Recipient = qdData.CustomerContact.ContactEmail
        ' BCC is set only when the feature is on and the configured address is not blank after
        ' trimming.
        If g_blnEnableBCCEmail AndAlso g_strBCCEmailAddress.Trim.Length > 0 Then
            eEmail.BccRecipient = g_strBCCEmailAddress
        End If
        ' For example quote 1042 gives "Quote No 1042 - <company name> - <quote description>", and
        ' the PDF file name is built from this same text.
        eEmail.Subject = "Quote No " & qdData.Quote.QuoteNo & " - " & qdData.CustomerCompany.CompanyName & " - " & qdData.Quote.QuoteDescription
        eEmail.BodyHtml = strMessageBody

        'Quote Report Attachment
        Using frmQuoteReport As New frmReportViewer(lngQuoteID, g_strQuoteReportFileName)
            ' Appending "" turns a missing configuration value into an empty string, so the PDF
            ' then lands in a path relative to the working folder. The subject is sanitized
            ' because it becomes the file name.
            Dim strPath As String = Path.Combine(clsDatabaseFunctions.ConfigurationGetValue("Report PDF Path") & "", clsGeneralMethods.SanitizeFileName(eEmail.Subject & ".pdf"))
            ' The PDF is attached only when the export reports success; otherwise the e-mail goes
            ' out without it.
            If frmQuoteReport.ExportQuoteReportToDisk(strPath) Then
                eEmail.Attachments.Add(strPath)
            End If
            frmQuoteReport.Dispose()
        End Using

        Return eEmail
    End Function
    ''' <summary>
    ''' Produces a Quote root with one Section per quote section, each holding a Header and one Item
    ''' element per quote item. Every item image is also written to a temp file and added to
    ''' lstImages.
    ''' </summary>
    Private Function GetQuoteXmlDocument(qdData As QuoteData, lstImages As List(Of EmbeddedImage)) As XmlDocument
        Dim docXml As New XmlDocument
        Dim xmlQuote As XmlElement
        Dim xmlQuoteSection As XmlElement
        Dim xmlQuoteItem As XmlElement

        xmlQuote = AddElement(docXml, "Quote")

        'quote items
        For Each qsSection In qdData.Sections
            xmlQuoteSection = AddElement(xmlQuote, "Section")
            AddTextElement(xmlQuoteSection, "Header", qsSection.Desc)
            For Each qiItem In qsSection.Items
                xmlQuoteItem = AddElement(xmlQuoteSection, "Item")
                If Not qiItem.Item.IsItemImageNull Then
                    Dim eiImage As New EmbeddedImage
                    ' The item ID makes the name, so for item 57 the file is Item57.png and the
                    ' content ID is Item57.png@EMBED.
                    Dim strIdentifier As String = "Item" & qiItem.Item.ItemID & ".png"
                    eiImage.MimeType = "image/png"
                    eiImage.Identifier = strIdentifier & "@EMBED"
                    ' Temp files go in a fixed subfolder of the user's temp directory, created on
                    ' first use.
                    eiImage.FileName = Path.Combine(Path.Combine(Path.GetTempPath, "SampleCoQuoteManager"), strIdentifier)
                    If Not New FileInfo(eiImage.FileName).Directory.Exists Then
                        Directory.CreateDirectory(New FileInfo(eiImage.FileName).Directory.FullName)
                    End If
                    File.WriteAllBytes(eiImage.FileName, qiItem.Item.ItemImage)
                    ' The image is registered for attachment before it is decoded, so bytes that
                    ' fail to load still go out as an attachment but get no ItemImage element.
                    lstImages.Add(eiImage)

                    ' Decoding gives the pixel width and height that the stylesheet receives. Any
                    ' load failure is ignored so that one bad image does not stop the table.
                    Try
                        Using msStream As New MemoryStream(qiItem.Item.ItemImage)
                            Using bmImage As Bitmap = Bitmap.FromStream(msStream)
                                Dim xmlImage As XmlElement = AddElement(xmlQuoteItem, "ItemImage")
                                AddTextElement(xmlImage, "Width", bmImage.Width)
                                AddTextElement(xmlImage, "Height", bmImage.Height)
                                AddTextElement(xmlImage, "Identifier", eiImage.Identifier)
                            End Using
                        End Using
                    Catch ex As Exception
                    End Try
                End If
                AddTextElement(xmlQuoteItem, "ItemQty", qiItem.QuoteItemRow.QuoteItemQty)
                ' Notes and brochure elements below are added only when their columns are
                ' non-null, so the stylesheet must cope with their absence.
                AddTextElement(xmlQuoteItem, "ItemCode", NothingToEmptyString(qiItem.Item.ItemCode))
                AddTextElement(xmlQuoteItem, "ItemDescription", qiItem.QuoteItemRow.QuoteItemDescription)
                If Not qiItem.QuoteItemRow.IsNotesNull Then
                    AddTextElement(xmlQuoteItem, "ItemNotes", NothingToEmptyString(qiItem.QuoteItemRow.Notes))
                End If
                ' Price is formatted as currency with two decimals in the current culture before
                ' it enters the XML.
                AddTextElement(xmlQuoteItem, "ItemPrice", qiItem.QuoteItemRow.QuoteItemPrice.ToString("c2"))
                If qiItem.LeadTime IsNot Nothing Then
                    AddTextElement(xmlQuoteItem, "ItemDelivery", qiItem.LeadTime.LeadTimeDescription)
                Else
                    AddTextElement(xmlQuoteItem, "ItemDelivery", "N/A")
                End If
                If Not qiItem.Item.IsItemBrochureLinkNull Then
                    AddTextElement(xmlQuoteItem, "ItemBrochure", NothingToEmptyString(qiItem.Item.ItemBrochureLink))
                End If
            Next
        Next

        Return docXml
    End Function
    ''' <summary>
    ''' Returns an HTML fragment for the {QuoteTable} tag, made by running QuoteItemTable.xslt from
    ''' the application folder over the quote XML.
    ''' </summary>
    Private Function CreateQuoteEmailTable(qdData As QuoteData, lstImages As List(Of EmbeddedImage)) As String
        'Load the XSLT that converts to an email-friendly table
        Dim xtStylesheet As New XslCompiledTransform
        xtStylesheet.Load(Path.Combine(clsGeneralMethods.GetAppPath, "QuoteItemTable.xslt"))

        'Get the quote data as an XmlDocument
        Dim docXmlQuote As XmlDocument = GetQuoteXmlDocument(qdData, lstImages)

        'Save the XmlDocument to a byte array and transform it into a new byte array
        Dim bytQuote() As Byte
        Using msXmlQuote As New MemoryStream
            docXmlQuote.Save(msXmlQuote)
            ' The document is saved to bytes and read back through an XmlReader so the transform
            ' can consume it as a stream.
            bytQuote = msXmlQuote.ToArray
        End Using
        Using msXmlQuote As New MemoryStream(bytQuote)
            'create an XmlReader using the original XmlDocument
            Using xmlrQuote As XmlReader = XmlReader.Create(msXmlQuote)
                'create an output stream
                Using msOutput As New MemoryStream
                    'define our output encoding to be UTF8
                    Dim xwsOutput As New XmlWriterSettings()
                    xwsOutput.Encoding = Encoding.UTF8
                    ' The XML declaration is left out because the output is spliced into the
                    ' middle of an HTML body.
                    xwsOutput.OmitXmlDeclaration = True
                    'create an XmlWriter using the defined settings and output stream
                    Using xwWriter As XmlWriter = XmlWriter.Create(msOutput, xwsOutput)
                        'apply the stylesheet transformation, which pulls data from the XmlReader and 
                        'writes into the XmlWriter
                        xtStylesheet.Transform(xmlrQuote, xwWriter)
                    End Using
                    'since the XmlWriter wrote to the output stream, convert the output stream into
                    'a byte array and go home!
                    bytQuote = msOutput.ToArray
                End Using
            End Using
        End Using

        Return Encoding.UTF8.GetString(bytQuote)
    End Function
    Private Function ConvertEntities(strInput As String) As String
        'Replace the &edsp; entity with the HTML non-breaking space entity
        Return strInput.Replace("&edsp;", "&nbsp;")
    End Function
    ''' <summary>
    ''' Rebuilds the HTML and swaps the source attribute of each convertible img tag for a cid:
    ''' reference, adding each produced image to lstImages. Tags whose source cannot be converted
    ''' keep their original text.
    ''' </summary>
    Private Function ExtractEmbeddedImages(strInput As String, lstImages As List(Of EmbeddedImage)) As String
        Dim eiImage As EmbeddedImage
        Dim intEmbedCount As Integer
        Dim strSrc As String
        Dim strReturn As String = ""
        Dim intCurrentIndex As Integer

        ' Group 1 captures a quoted src= attribute and group 2 a quoted data= attribute; the
        ' second alternative matches only tags that have no src=.
        Dim rxImgPattern As Regex = New Regex("<img\s+[^>]*(src=[""'][^'""]*['""])[^>]*>|<img\s+[^>]*(data=[""'][^'""]*['""])[^>]*>", RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        Dim intStartIndex As Integer
        Dim intLength As Integer
        'match the regex
        Dim mcMatches = rxImgPattern.Matches(strInput)

        intCurrentIndex = 0

        ' Matches come back in document order, so each unchanged stretch between intCurrentIndex
        ' and the next group start can be copied as-is.
        For Each match As Match In mcMatches
            If match.Groups(1).Length > 0 Then
                strSrc = match.Groups(1).Value
                intStartIndex = match.Groups(1).Index
                intLength = match.Groups(1).Length
            Else
                strSrc = match.Groups(2).Value
                intStartIndex = match.Groups(2).Index
                intLength = match.Groups(2).Length
            End If
            eiImage = ExtractEmbeddedImage(strSrc, intEmbedCount)
            'If the image's src was converted to an inline embed (e.g. if it was an image base64 encoded in the src, we want to track where this output
            'is located and build the output string piecewise from the embed-replacement substring at the end of each iteration, to prevent stomping
            'the same portion of source text later.
            If eiImage IsNot Nothing Then
                lstImages.Add(eiImage)
                ' For example, with "ab<img src=...>" the first pass copies "ab<img " and then the
                ' new src attribute, and intCurrentIndex moves past the old attribute.
                strReturn &= strInput.Substring(intCurrentIndex, intStartIndex - intCurrentIndex) & strSrc
                intCurrentIndex = intStartIndex + intLength
                ' The caller's counter names the images, so the first converted image is
                ' EmbeddedImage0.png, the second EmbeddedImage1.png, and so on.
                intEmbedCount += 1
            End If
        Next
        'If we've reached the last embed and there's anything left before the end of the string, grab it and blit it to the output string.
        If intCurrentIndex < strInput.Length Then
            strReturn &= strInput.Substring(intCurrentIndex)
        End If

        Return strReturn
    End Function
    ''' <summary>
    ''' strSrc comes in as a whole attribute such as src="..." and goes out rewritten through ByRef.
    ''' An image is returned only for src data URIs and for data= attributes.
    ''' </summary>
    Private Function ExtractEmbeddedImage(ByRef strSrc As String, intEmbedCount As Integer) As EmbeddedImage
        Dim eiImage As EmbeddedImage = Nothing
        Dim strEmbedIdentifier As String = "EmbeddedImage" & intEmbedCount & ".png"
        Dim bytData() As Byte

        If strSrc.StartsWith("src=") Then
            ' Strips the leading src=" and the closing quote: src="abc" has length 9, and
            ' Substring(5, 3) gives abc.
            strSrc = strSrc.Substring(5, strSrc.Length - 6)
            Dim strmime() As String = strSrc.Split({";"c}, 2)
            ' For src="data:image/png;base64,XYZ", the split gives "data:image/png" and
            ' "base64,XYZ". The MIME type becomes image/png, and Substring(7) skips "base64," to
            ' leave the payload.
            If strmime.Length = 2 AndAlso strmime(0).StartsWith("data:") Then
                eiImage = New EmbeddedImage
                bytData = Convert.FromBase64String(strmime(1).Substring(7))
                eiImage.MimeType = strmime(0).Substring(5)
                eiImage.Identifier = strEmbedIdentifier & "@EMBED"
                eiImage.FileName = Path.Combine(Path.Combine(Path.GetTempPath, "SampleCoQuoteManager"), strEmbedIdentifier)

                strSrc = "src=" & Chr(34) & "cid:" & eiImage.Identifier & Chr(34)
            Else
                ' Non-data sources also get a rewritten value here, but it is dropped because no
                ' image object is returned.
                strSrc = "src=" & Chr(34) & "cid:" & strSrc & Chr(34)
            End If
        ElseIf strSrc.StartsWith("data=") Then
            ' Strips data=" and the closing quote. The value is base64 of a serialized object, so
            ' ConvertImageData turns it into PNG base64 first.
            strSrc = strSrc.Substring(6, strSrc.Length - 7)
            strSrc = ConvertImageData(strSrc)
            eiImage = New EmbeddedImage
            bytData = Convert.FromBase64String(strSrc)
            eiImage.MimeType = "image/png"
            eiImage.Identifier = strEmbedIdentifier & "@EMBED"
            eiImage.FileName = Path.Combine(Path.Combine(Path.GetTempPath, "SampleCoQuoteManager"), strEmbedIdentifier)
            strSrc = "src=" & Chr(34) & "cid:" & eiImage.Identifier & Chr(34)
        Else
            strSrc = "src=" & Chr(34) & strSrc & Chr(34)
        End If

        ' Writes the decoded bytes to the temp file that CreateEmail later attaches under the
        ' image's content ID.
        If eiImage IsNot Nothing Then
            If Not New FileInfo(eiImage.FileName).Directory.Exists Then
                Directory.CreateDirectory(New FileInfo(eiImage.FileName).Directory.FullName)
            End If
            File.WriteAllBytes(eiImage.FileName, bytData)
            intEmbedCount += 1
        End If

        Return eiImage
    End Function
    ''' <summary>
    ''' Deserializes base64 input through ImageDataBinder. Image results are re-encoded as PNG and
    ''' returned as base64, and any other object type returns the input unchanged.
    ''' </summary>
    Private Function ConvertImageData(strData As String) As String
        ' The binder limits which types can be created. An unlisted type throws
        ' SerializationException, and nothing here catches it.
        Dim binForm As New BinaryFormatter With {.Binder = New ImageDataBinder}
        Dim bytData() As Byte = Convert.FromBase64String(strData)
        Dim objData As Object
        Dim strReturn As String
        Using msData As New MemoryStream(bytData)
            objData = binForm.Deserialize(msData)
        End Using
        If TypeOf objData Is Image Then
            Dim bytOutput() As Byte
            Using msOutput As New MemoryStream()
                CType(objData, Image).Save(msOutput, Drawing.Imaging.ImageFormat.Png)
                bytOutput = msOutput.ToArray
            End Using
            strReturn = Convert.ToBase64String(bytOutput)
        ElseIf TypeOf objData Is Bitmap Then
            Dim bytOutput() As Byte
            Using msOutput As New MemoryStream()
                CType(objData, Bitmap).Save(msOutput, Drawing.Imaging.ImageFormat.Png)
                bytOutput = msOutput.ToArray
            End Using
            strReturn = Convert.ToBase64String(bytOutput)
        Else
            strReturn = strData
        End If
        Return strReturn
    End Function
    ''' <summary>
    ''' Maps serialized type names to Bitmap or Metafile only and rejects every other name, whatever
    ''' assembly is named.
    ''' </summary>
    Private Class ImageDataBinder
        Inherits SerializationBinder

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            'only image types may be read from embedded image data
            If typeName = GetType(Bitmap).FullName Then Return GetType(Bitmap)
            If typeName = GetType(Drawing.Imaging.Metafile).FullName Then Return GetType(Drawing.Imaging.Metafile)
            Throw New SerializationException("Embedded image data contains an unsupported type: " & typeName)
        End Function
    End Class
    ''' <summary>
    ''' Replaces each {Prefix.Column} tag, or {Column} when the prefix is empty, with that column's
    ''' value from the row. A Nothing row leaves the tags as literal text.
    ''' </summary>
    Private Function ReplaceFields(strInput As String, strPrefix As String, drSource As DataRow) As String
        Dim strOutput As String = strInput
        If drSource IsNot Nothing Then
            For Each dcThisColumn As DataColumn In drSource.Table.Columns
                Dim strValue As String
                ' Null gives an empty string, DateTime gives a long date, Decimal gives
                ' two-decimal currency, and everything else uses ToString, all in the current
                ' culture.
                If drSource.IsNull(dcThisColumn.Ordinal) Then
                    strValue = ""
                ElseIf dcThisColumn.DataType Is GetType(DateTime) Then
                    strValue = CDate(drSource(dcThisColumn.Ordinal)).ToString("D")
                ElseIf dcThisColumn.DataType Is GetType(Decimal) Then
                    strValue = CDec(drSource(dcThisColumn.Ordinal)).ToString("c2")
                Else
                    strValue = drSource(dcThisColumn.Ordinal).ToString
                End If

                If String.IsNullOrEmpty(strPrefix) Then
                    strOutput = strOutput.Replace("{" & dcThisColumn.ColumnName & "}", strValue)
                Else
                    strOutput = strOutput.Replace("{" & strPrefix & "." & dcThisColumn.ColumnName & "}", strValue)
                End If
            Next
        End If

        Return strOutput
    End Function
    ''' <summary>
    ''' Each row's columns are exposed under a fixed prefix; for example
    ''' {CustomerContact.ContactEmail} or {User.&lt;column&gt;} for the logged-in user's contact.
    ''' </summary>
    Private Function PopulateTags(strInput As String, qdData As QuoteData, lstImages As List(Of EmbeddedImage)) As String
        Dim strOutput As String = strInput

        strOutput = ReplaceFields(strOutput, "Quote", qdData.Quote)
        strOutput = ReplaceFields(strOutput, "CustomerCompany", qdData.CustomerCompany)
        strOutput = ReplaceFields(strOutput, "CustomerContact", qdData.CustomerContact)
        strOutput = ReplaceFields(strOutput, "Employee", qdData.Employee)
        strOutput = ReplaceFields(strOutput, "Stage", qdData.Stage)
        strOutput = ReplaceFields(strOutput, "Referral", qdData.Referral)
        strOutput = ReplaceFields(strOutput, "PaymentTerms", qdData.PaymentTerms)
        strOutput = ReplaceFields(strOutput, "TradingName", qdData.TradingName)
        strOutput = ReplaceFields(strOutput, "User", qdData.UserContact)

        ' The table is built only when the tag is present, so templates without it skip the XSLT
        ' load and the temp image writes.
        If strOutput.Contains("{QuoteTable}") Then
            strOutput = strOutput.Replace("{QuoteTable}", CreateQuoteEmailTable(qdData, lstImages))
        End If

        Return strOutput
    End Function
    ''' <summary>
    ''' Everything CreateEmail needs. Attachments holds file paths of ordinary attachments, and
    ''' Images holds inline images referenced by cid: in BodyHtml.
    ''' </summary>
    Private Class Email
        Public Recipient As String
        Public BccRecipient As String
        Public Subject As String
        Public Attachments As List(Of String)
        Public BodyHtml As String
        Public Images As List(Of EmbeddedImage)

        ''' <summary>
        ''' Both lists are created here so the builders can add to them without null checks.
        ''' </summary>
        Public Sub New()
            Attachments = New List(Of String)
            Images = New List(Of EmbeddedImage)
        End Sub
    End Class
    ''' <summary>
    ''' Identifier is the content ID the HTML cites after "cid:", and FileName is the temp file
    ''' attached under that ID.
    ''' </summary>
    Private Class EmbeddedImage
        Public Identifier As String
        Public MimeType As String
        Public FileName As String

        Public Sub New()
        End Sub
        Public Sub New(strIdentifier As String, strMimeType As String, strFileName As String)
            Identifier = strIdentifier
            MimeType = strMimeType
            FileName = strFileName
        End Sub
    End Class
    Private Sub LogQuote(lngQuoteID As Long)
        ' Stores the current date and time as culture-formatted strings, together with a fixed
        ' message and the logged-in username.
        clsDatabaseFunctions.QuoteFollowupInsert(Date.Now.ToShortDateString, Date.Now.ToLongTimeString, "Quote Email was sent", g_strLoggedInUsername, lngQuoteID)
    End Sub
    Private Sub LogFollowup(lngQuoteID As Long)
        clsDatabaseFunctions.QuoteFollowupInsert(Date.Now.ToShortDateString, Date.Now.ToLongTimeString, "Email Followup was sent", g_strLoggedInUsername, lngQuoteID)
    End Sub
    ''' <summary>
    ''' Returns True once the draft is saved and shown, not when it is sent; the user sends it from
    ''' Outlook.
    ''' </summary>
    Private Function CreateEmail(eEmail As Email) As Boolean
        Dim olkApp As Outlook.Application

        Try
            ' Tries to attach to a running Outlook first and swallows the failure when none is
            ' running, leaving olkApp Nothing.
            olkApp = GetObject(, "Outlook.Application")
        Catch ex As Exception
        End Try
        If olkApp Is Nothing Then
            Try
                olkApp = New Outlook.Application
                ' Lets pending window messages run while the newly started Outlook instance
                ' initialises.
                Application.DoEvents()
            Catch ex As Exception
            End Try
        End If
        If olkApp IsNot Nothing Then
            Dim olkMail As Outlook.MailItem
            olkMail = olkApp.CreateItem(Outlook.OlItemType.olMailItem)
            Try
                With olkMail
                    .To = eEmail.Recipient
                    'BCC quote manager e-mail address
                    If eEmail.BccRecipient IsNot Nothing AndAlso eEmail.BccRecipient.Trim.Length > 0 Then .BCC = eEmail.BccRecipient
                    .Subject = eEmail.Subject
                    .BodyFormat = Outlook.OlBodyFormat.olFormatHTML
                    .HTMLBody = eEmail.BodyHtml
                    .Importance = Outlook.OlImportance.olImportanceHigh
                    .ReadReceiptRequested = True
                    ' Resolves recipients before attachments are added, and any error here falls
                    ' through to the message box below.
                    .Recipients.ResolveAll()

                    For Each strFile In eEmail.Attachments
                        .Attachments.Add(strFile)
                    Next

                    For Each eiImage In eEmail.Images
                        ' Each inline image is attached from its temp file, and the two properties
                        ' set next carry the image's MIME type and identifier. This lets the
                        ' HTML's cid: references show the image in the body.
                        Dim objAttachment As Outlook.Attachment = .Attachments.Add(eiImage.FileName, Outlook.OlAttachmentType.olEmbeddeditem, Nothing, "")
                        objAttachment.PropertyAccessor.SetProperty("http://schemas.microsoft.com/mapi/proptag/0x370E001F", eiImage.MimeType)
                        objAttachment.PropertyAccessor.SetProperty("http://schemas.microsoft.com/mapi/proptag/0x3712001F", eiImage.Identifier)
                    Next

                    ' Saves before display, so the message exists as a draft even if the user
                    ' closes the window without sending.
                    .Save()
                    .Display()
                End With
                Return True
            Catch ex As Exception
                MsgBox("Error creating E-mail message." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Send E-Mail")
                Return False
            End Try
        Else
            MsgBox("Failed to open Outlook for sending e-mail.", MsgBoxStyle.Critical, "Send E-Mail")
            Return False
        End If
    End Function
End Module
