' Stand-in for Outlook's interop (Microsoft.Office.Interop.Outlook: Application, MailItem, Recipients,
' Attachments, Attachment, PropertyAccessor and the enums used), written from the program's callers
' (mdlEmail.CreateEmail). There is no Outlook here (and no COM): Application.CreateItem gives a MailItem whose
' Save and Display write the message as a draft .eml file (MIME: recipients, subject, importance, HTML body,
' attachments in base64, inline images with their Content-ID) into the outbox folder:
'   the folder named by the environment variable OUTLOOK_OUTBOX, or by default
'   <LocalApplicationData>/OutlookStandIn/Outbox (e.g. ~/.local/share/OutlookStandIn/Outbox).
' One file per mail item (saving again rewrites it). Nothing is sent. ReadReceiptRequested is written as the
' header "X-Read-Receipt-Requested: yes", since the sender (who would get the receipt) is not known here.
Imports System.IO
Imports System.Text

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Enum OlBodyFormat
        olFormatUnspecified = 0
        olFormatPlain = 1
        olFormatHTML = 2
    End Enum

    Public Enum OlImportance
        olImportanceLow = 0
        olImportanceNormal = 1
        olImportanceHigh = 2
    End Enum

    Public Enum OlAttachmentType
        olByValue = 1
        olEmbeddeditem = 5
    End Enum

    ''' <summary>The mail program: creates mail items.</summary>
    Public Class Application

        Public Function CreateItem(ItemType As OlItemType) As Object
            Select Case ItemType
                Case OlItemType.olMailItem
                    Return New MailItem
                Case Else
                    ' Outlook can also create appointments, contacts, tasks and other items. This
                    ' stub declares only olMailItem and throws for anything else.
                    Throw New NotSupportedException("Only mail items can be created.")
            End Select
        End Function

        ''' <summary>The folder drafts are written to (environment variable OUTLOOK_OUTBOX, else the default).</summary>
        Public Shared ReadOnly Property OutboxFolder As String
            Get
                Dim strFolder As String = Environment.GetEnvironmentVariable("OUTLOOK_OUTBOX")
                If String.IsNullOrWhiteSpace(strFolder) Then
                    strFolder = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "OutlookStandIn"), "Outbox")
                End If
                Return strFolder
            End Get
        End Property

    End Class

    ''' <summary>An e-mail message being composed.</summary>
    Public Class MailItem

        Private ReadOnly m_rcRecipients As Recipients
        Private ReadOnly m_atAttachments As New Attachments
        Private m_strFileName As String

        Public Sub New()
            m_rcRecipients = New Recipients(Me)
        End Sub

        Public Property [To] As String = ""
        Public Property CC As String = ""
        Public Property BCC As String = ""
        Public Property Subject As String = ""
        ''' <summary>
        ''' In this stub, setting HTMLBody leaves BodyFormat as it is, so with olFormatPlain the
        ''' HTML text is written as a text/plain part. In Outlook, setting HTMLBody switches
        ''' BodyFormat to olFormatHTML.
        ''' </summary>
        Public Property HTMLBody As String = ""
        Public Property BodyFormat As OlBodyFormat = OlBodyFormat.olFormatHTML
        Public Property Importance As OlImportance = OlImportance.olImportanceNormal
        Public Property ReadReceiptRequested As Boolean

        Public ReadOnly Property Recipients As Recipients
            Get
                Return m_rcRecipients
            End Get
        End Property

        Public ReadOnly Property Attachments As Attachments
            Get
                Return m_atAttachments
            End Get
        End Property

        ''' <summary>The .eml file this item was last written to (Nothing before Save or Display).</summary>
        Public ReadOnly Property FileName As String
            Get
                Return m_strFileName
            End Get
        End Property

        ''' <summary>Writes the draft into the outbox folder.</summary>
        Public Sub Save()
            Dim strFolder As String = Application.OutboxFolder
            Directory.CreateDirectory(strFolder)
            If m_strFileName Is Nothing OrElse Not String.Equals(Path.GetDirectoryName(m_strFileName), Path.GetFullPath(strFolder)) Then
                m_strFileName = NewFileName(strFolder)
            End If
            File.WriteAllText(m_strFileName, MimeWriter.Write(Me), New UTF8Encoding(False))
        End Sub

        ''' <summary>Shows the message: here it is written to the outbox like Save (the window is the .eml file).</summary>
        Public Sub Display(Optional Modal As Object = Nothing)
            ' Modal is ignored and no window opens; the call returns once the file is written.
            ' Outlook opens the message window and, with Modal set to True, waits until that
            ' window closes.
            Save()
        End Sub

        Private Function NewFileName(strFolder As String) As String
            Dim strName As String = Subject
            For Each chInvalid In Path.GetInvalidFileNameChars()
                strName = strName.Replace(chInvalid, "_"c)
            Next
            If strName.Length > 80 Then strName = strName.Substring(0, 80)
            Dim strBase As String = Path.Combine(Path.GetFullPath(strFolder), Date.Now.ToString("yyyyMMdd-HHmmss-fff") & If(strName.Trim.Length > 0, " " & strName.Trim, ""))
            Dim strFile As String = strBase & ".eml"
            Dim intCopy As Integer = 1
            Do While File.Exists(strFile)
                intCopy += 1
                strFile = strBase & " (" & intCopy & ").eml"
            Loop
            Return strFile
        End Function

    End Class

    ''' <summary>The recipients of a mail item, taken from its To, CC and BCC lines.</summary>
    Public Class Recipients
        Implements IEnumerable

        Private ReadOnly m_miItem As MailItem

        Friend Sub New(miItem As MailItem)
            m_miItem = miItem
        End Sub

        Private Function Addresses() As List(Of String)
            Dim lstAddresses As New List(Of String)
            For Each strLine In {m_miItem.To, m_miItem.CC, m_miItem.BCC}
                If strLine Is Nothing Then Continue For
                For Each strAddress In strLine.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                    If strAddress.Trim.Length > 0 Then lstAddresses.Add(strAddress.Trim)
                Next
            Next
            Return lstAddresses
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Addresses.Count
            End Get
        End Property

        ''' <summary>True when every recipient is a well-formed e-mail address (there is no address book here).</summary>
        Public Function ResolveAll() As Boolean
            For Each strAddress In Addresses()
                Try
                    Dim maAddress As New Net.Mail.MailAddress(strAddress)
                Catch ex As FormatException
                    Return False
                End Try
            Next
            Return True
        End Function

        ''' <summary>
        ''' The enumeration yields the address strings parsed from To, CC and BCC, and there is no
        ''' Add method. Outlook's Recipients collection yields Recipient objects and lets recipients
        ''' be added to it directly.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Addresses.GetEnumerator
        End Function

    End Class

    ''' <summary>The attachments of a mail item.</summary>
    Public Class Attachments
        Implements IEnumerable

        Private ReadOnly m_lstItems As New List(Of Attachment)

        ''' <summary>Attaches a copy of the file (read now, as Outlook copies it when it is added).</summary>
        Public Function Add(Source As Object, Optional Type As Object = Nothing, Optional Position As Object = Nothing, Optional DisplayName As Object = Nothing) As Attachment
            Dim strFile As String = CStr(Source)
            Dim strName As String = If(DisplayName Is Nothing, "", CStr(DisplayName))
            If strName.Length = 0 Then strName = Path.GetFileName(strFile)
            ' The type is only stored. Source is always read as a file path, even for
            ' olEmbeddeditem, which in Outlook means that Source is an Outlook item to embed.
            Dim atType As OlAttachmentType = If(Type Is Nothing, OlAttachmentType.olByValue, CType(Type, OlAttachmentType))
            Dim atNew As New Attachment(strName, File.ReadAllBytes(strFile), atType)
            ' Position is used here as a 1-based place in the attachment list, and values out of
            ' range append the attachment at the end. In Outlook, Position is a place in the
            ' message body text.
            If Position IsNot Nothing AndAlso CInt(Position) >= 1 AndAlso CInt(Position) <= m_lstItems.Count Then
                m_lstItems.Insert(CInt(Position) - 1, atNew)
            Else
                m_lstItems.Add(atNew)
            End If
            Return atNew
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return m_lstItems.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_lstItems.GetEnumerator
        End Function

    End Class

    ''' <summary>One attached file.</summary>
    Public Class Attachment

        Friend Sub New(strFileName As String, bytData As Byte(), atType As OlAttachmentType)
            FileName = strFileName
            Data = bytData
            Type = atType
            PropertyAccessor = New PropertyAccessor
        End Sub

        Public ReadOnly Property FileName As String
        Public ReadOnly Property Type As OlAttachmentType
        Public ReadOnly Property PropertyAccessor As PropertyAccessor
        Friend ReadOnly Property Data As Byte()

        ''' <summary>The MIME type set by property 0x370E001F, else one guessed from the file name.</summary>
        Friend ReadOnly Property MimeType As String
            Get
                Dim strType As String = PropertyAccessor.GetText(PropertyAccessor.PR_ATTACH_MIME_TAG)
                If Not String.IsNullOrEmpty(strType) Then Return strType
                Select Case Path.GetExtension(FileName).ToLowerInvariant
                    Case ".pdf" : Return "application/pdf"
                    Case ".png" : Return "image/png"
                    Case ".jpg", ".jpeg" : Return "image/jpeg"
                    Case ".gif" : Return "image/gif"
                    Case ".htm", ".html" : Return "text/html"
                    Case ".txt" : Return "text/plain"
                    Case Else : Return "application/octet-stream"
                End Select
            End Get
        End Property

        ''' <summary>The Content-ID set by property 0x3712001F (Nothing when not set).</summary>
        Friend ReadOnly Property ContentID As String
            Get
                Return PropertyAccessor.GetText(PropertyAccessor.PR_ATTACH_CONTENT_ID)
            End Get
        End Property

    End Class

    ''' <summary>Named properties of an attachment (MAPI property tags by their schema name).</summary>
    Public Class PropertyAccessor

        Friend Const PR_ATTACH_MIME_TAG As String = "http://schemas.microsoft.com/mapi/proptag/0x370E001F"
        Friend Const PR_ATTACH_CONTENT_ID As String = "http://schemas.microsoft.com/mapi/proptag/0x3712001F"

        Private ReadOnly m_dicValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub SetProperty(SchemaName As String, Value As Object)
            m_dicValues(SchemaName) = Value
        End Sub

        Public Function GetProperty(SchemaName As String) As Object
            Dim objValue As Object = Nothing
            If Not m_dicValues.TryGetValue(SchemaName, objValue) Then
                ' This stub throws an ArgumentException for a property that was never set. Outlook
                ' raises a COM error when the property can't be found.
                Throw New ArgumentException("The property """ & SchemaName & """ is not set.")
            End If
            Return objValue
        End Function

        Friend Function GetText(SchemaName As String) As String
            Dim objValue As Object = Nothing
            If m_dicValues.TryGetValue(SchemaName, objValue) AndAlso objValue IsNot Nothing Then Return objValue.ToString
            Return Nothing
        End Function

    End Class

    ''' <summary>Writes a mail item as a MIME message (.eml).</summary>
    Friend NotInheritable Class MimeWriter

        Private Sub New()
        End Sub

        Public Shared Function Write(miItem As MailItem) As String
            Dim sbOut As New StringBuilder
            sbOut.Append("X-Unsent: 1" & vbCrLf)
            Header(sbOut, "Date", Date.Now.ToString("ddd, dd MMM yyyy HH:mm:ss ", Globalization.CultureInfo.InvariantCulture) & Date.Now.ToString("zzz").Replace(":", ""))
            If Not String.IsNullOrWhiteSpace(miItem.To) Then Header(sbOut, "To", AddressLine(miItem.To))
            If Not String.IsNullOrWhiteSpace(miItem.CC) Then Header(sbOut, "Cc", AddressLine(miItem.CC))
            If Not String.IsNullOrWhiteSpace(miItem.BCC) Then Header(sbOut, "Bcc", AddressLine(miItem.BCC))
            Header(sbOut, "Subject", EncodeWord(If(miItem.Subject, "")))
            Select Case miItem.Importance
                Case OlImportance.olImportanceHigh
                    Header(sbOut, "Importance", "high")
                    Header(sbOut, "X-Priority", "1")
                Case OlImportance.olImportanceLow
                    Header(sbOut, "Importance", "low")
                    Header(sbOut, "X-Priority", "5")
            End Select
            If miItem.ReadReceiptRequested Then Header(sbOut, "X-Read-Receipt-Requested", "yes")
            Header(sbOut, "MIME-Version", "1.0")

            Dim lstInline As New List(Of Attachment)
            Dim lstFiles As New List(Of Attachment)
            For Each atItem As Attachment In miItem.Attachments
                If Not String.IsNullOrEmpty(atItem.ContentID) Then lstInline.Add(atItem) Else lstFiles.Add(atItem)
            Next

            Dim strBodyPart As String = BodyPart(miItem)
            If lstInline.Count > 0 Then
                Dim strBoundary As String = NewBoundary()
                Dim sbRelated As New StringBuilder
                sbRelated.Append("Content-Type: multipart/related; boundary=""" & strBoundary & """; type=""text/html""" & vbCrLf & vbCrLf)
                sbRelated.Append("--" & strBoundary & vbCrLf & strBodyPart)
                For Each atItem In lstInline
                    sbRelated.Append("--" & strBoundary & vbCrLf & AttachmentPart(atItem, True))
                Next
                sbRelated.Append("--" & strBoundary & "--" & vbCrLf)
                strBodyPart = sbRelated.ToString
            End If
            If lstFiles.Count > 0 Then
                Dim strBoundary As String = NewBoundary()
                Dim sbMixed As New StringBuilder
                sbMixed.Append("Content-Type: multipart/mixed; boundary=""" & strBoundary & """" & vbCrLf & vbCrLf)
                sbMixed.Append("--" & strBoundary & vbCrLf & strBodyPart)
                For Each atItem In lstFiles
                    sbMixed.Append("--" & strBoundary & vbCrLf & AttachmentPart(atItem, False))
                Next
                sbMixed.Append("--" & strBoundary & "--" & vbCrLf)
                strBodyPart = sbMixed.ToString
            End If
            sbOut.Append(strBodyPart)
            Return sbOut.ToString
        End Function

        Private Shared Function BodyPart(miItem As MailItem) As String
            Dim strBody As String = If(miItem.HTMLBody, "")
            Dim strType As String = If(miItem.BodyFormat = OlBodyFormat.olFormatPlain, "text/plain", "text/html")
            Return "Content-Type: " & strType & "; charset=utf-8" & vbCrLf &
                   "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf &
                   Base64Lines(Encoding.UTF8.GetBytes(strBody))
        End Function

        Private Shared Function AttachmentPart(atItem As Attachment, blnInline As Boolean) As String
            Dim sbPart As New StringBuilder
            sbPart.Append("Content-Type: " & atItem.MimeType & "; name=""" & QuoteText(atItem.FileName) & """" & vbCrLf)
            sbPart.Append("Content-Transfer-Encoding: base64" & vbCrLf)
            If blnInline Then
                sbPart.Append("Content-ID: <" & atItem.ContentID.Trim("<"c, ">"c) & ">" & vbCrLf)
                sbPart.Append("Content-Disposition: inline; filename=""" & QuoteText(atItem.FileName) & """" & vbCrLf)
            Else
                sbPart.Append("Content-Disposition: attachment; filename=""" & QuoteText(atItem.FileName) & """" & vbCrLf)
            End If
            sbPart.Append(vbCrLf)
            sbPart.Append(Base64Lines(atItem.Data))
            Return sbPart.ToString
        End Function

        Private Shared Sub Header(sbOut As StringBuilder, strName As String, strValue As String)
            sbOut.Append(strName & ": " & strValue & vbCrLf)
        End Sub

        ''' <summary>Addresses separated by ';' (Outlook's way) become a comma-separated header line.</summary>
        Private Shared Function AddressLine(strLine As String) As String
            Dim lstParts As New List(Of String)
            For Each strAddress In strLine.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                If strAddress.Trim.Length > 0 Then lstParts.Add(EncodeWord(strAddress.Trim))
            Next
            Return String.Join(", ", lstParts)
        End Function

        ''' <summary>Text outside ASCII as an RFC 2047 encoded word; quotes and line breaks can't occur in a filename.</summary>
        Private Shared Function EncodeWord(strText As String) As String
            strText = strText.Replace(vbCr, " ").Replace(vbLf, " ")
            For Each chChar In strText
                If AscW(chChar) > 126 Then Return "=?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(strText)) & "?="
            Next
            Return strText
        End Function

        Private Shared Function QuoteText(strText As String) As String
            Return EncodeWord(strText).Replace("""", "'")
        End Function

        Private Shared Function Base64Lines(bytData As Byte()) As String
            Dim strAll As String = Convert.ToBase64String(bytData)
            Dim sbOut As New StringBuilder
            For intIndex As Integer = 0 To strAll.Length - 1 Step 76
                sbOut.Append(strAll.Substring(intIndex, Math.Min(76, strAll.Length - intIndex)) & vbCrLf)
            Next
            Return sbOut.ToString
        End Function

        Private Shared Function NewBoundary() As String
            Return "----=_Part_" & Guid.NewGuid.ToString("N")
        End Function

    End Class

End Namespace
