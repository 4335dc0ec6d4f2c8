' A rich-text message editor control that hosts an HTML document in design mode inside a web
' browser control and drives it from toolbar tools. Toolbar clicks and value changes become
' editing commands on the shared document field, or go to table and link helpers that climb the
' element tree from the current selection. A timer tick writes any queued HTML into the document
' and copies the document's formatting state back onto the toolbar. Load must run first, because
' it creates the document, switches on design mode, and fills the template gallery and the field
' list. The Html property reads the body back with local image files embedded as base64 data URIs.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Web
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32
Imports mshtml

Partial Public Class TextEditorControl

#Region " Constructor "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region " Data Members "

    ''' <summary>
    ''' Placeholder tokens for the FormField combo. Each item's data value is the brace token, and
    ''' the combo handler pastes that token as raw HTML at the caret. The second argument is the
    ''' caption shown in the list. Load adds the whole array to the combo.
    ''' </summary>
    Private m_avliTemplates() As ValueListItem = { _
         New ValueListItem("{Quote.QuoteNo}", "Quote No"), _
         New ValueListItem("{Quote.QuoteDescription}", "Quote Description"), _
         New ValueListItem("{Quote.QuoteDateTime}", "Quote DateTime"), _
         New ValueListItem("{Quote.QuoteGST}", "Quote GST"), _
         New ValueListItem("{Quote.QuoteFreight}", "Quote Freight"), _
         New ValueListItem("{Quote.QuoteProfIndemnity}", "Quote Indemnity"), _
         New ValueListItem("{Quote.QuoteCurrencyVariation}", "Quote Currency Variation"), _
         New ValueListItem("{CustomerCompany.CompanyCode}", "Customer Company Code"), _
         New ValueListItem("{CustomerCompany.CompanyName}", "Customer Company Name"), _
         New ValueListItem("{CustomerCompany.CompanyABN}", "Customer Company ABN"), _
         New ValueListItem("{CustomerCompany.CompanyWebsite}", "Customer Company Website"), _
         New ValueListItem("{CustomerContact.ContactPosition}", "Customer Contact Position"), _
         New ValueListItem("{CustomerContact.ContactFirstName}", "Customer Contact First Name"), _
         New ValueListItem("{CustomerContact.ContactLastName}", "Customer Contact Last Name"), _
         New ValueListItem("{CustomerContact.ContactInitials}", "Customer Contact Initials"), _
         New ValueListItem("{CustomerContact.ContactPhone1}", "Customer Contact Phone #1"), _
         New ValueListItem("{CustomerContact.ContactPhone2}", "Customer Contact Phone #2"), _
         New ValueListItem("{CustomerContact.ContactMobile}", "Customer Contact Mobile"), _
         New ValueListItem("{CustomerContact.ContactFax}", "Customer Contact Fax"), _
         New ValueListItem("{CustomerContact.ContactEmail}", "Customer Contact Email"), _
         New ValueListItem("{Employee.ContactPosition}", "Employee Position"), _
         New ValueListItem("{Employee.ContactFirstName}", "Employee First Name"), _
         New ValueListItem("{Employee.ContactLastName}", "Employee Last Name"), _
         New ValueListItem("{Employee.ContactInitials}", "Employee Initials"), _
         New ValueListItem("{Employee.ContactPhone1}", "Employee Phone #1"), _
         New ValueListItem("{Employee.ContactPhone2}", "Employee Phone #2"), _
         New ValueListItem("{Employee.ContactMobile}", "Employee Mobile"), _
         New ValueListItem("{Employee.ContactFax}", "Employee Fax"), _
         New ValueListItem("{Employee.ContactEmail}", "Employee Email"), _
         New ValueListItem("{Stage.StageDescription}", "Stage"), _
         New ValueListItem("{Referral.ReferralDescription}", "Referral"), _
         New ValueListItem("{PaymentTerms.PaymentDescription}", "Payment"), _
         New ValueListItem("{TradingName.TradingNameDescription}", "Trading Name"), _
         New ValueListItem("{QuoteTable}", "Quote Details"), _
         New ValueListItem("{User.ContactPosition}", "Current User Position"), _
         New ValueListItem("{User.ContactFirstName}", "Current User First Name"), _
         New ValueListItem("{User.ContactLastName}", "Current User Last Name"), _
         New ValueListItem("{User.ContactInitials}", "Current User Initials"), _
         New ValueListItem("{User.ContactPhone1}", "Current User Phone #1"), _
         New ValueListItem("{User.ContactPhone2}", "Current User Phone #2"), _
         New ValueListItem("{User.ContactMobile}", "Current User Mobile"), _
         New ValueListItem("{User.ContactFax}", "Current User Fax"), _
         New ValueListItem("{User.ContactEmail}", "Current User Email")}
    ''' <summary>
    ''' The editable document, assigned in Load and Nothing before that. This is why the Html setter
    ''' queues text while it is Nothing and why the property getters check it. Handlers that use it
    ''' without a check depend on their empty Catch blocks to absorb the failure.
    ''' </summary>
    Private m_hdDocument As IHTMLDocument2
    ''' <summary>
    ''' HTML handed to the Html setter before the document existed. The next timer tick writes it as
    ''' the entire document text, without the style header the setter adds, and then clears it.
    ''' Until then the Html getter returns it.
    ''' </summary>
    Private m_strHtmlToLoad As String
    ''' <summary>
    ''' Lets the timer apply the default font name and size once, so later ticks do not keep
    ''' resetting the user's choice.
    ''' </summary>
    Private m_blnFirstRun As Boolean = True

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Maps each tool key to a browser editing command, or to a table or link helper. Exceptions
    ''' are swallowed, so a click with no document, or with a tool of an unexpected type, does
    ''' nothing. Both color tools are also handled in ToolValueChanged, so either clicking the tool
    ''' or picking a new color applies the color.
    ''' </summary>
    Private Sub utmToolbar_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmToolbar.ToolClick
        Dim strToolKey As String

        Try
            If Not e.Tool Is Nothing Then
                strToolKey = e.Tool.Key
                Select Case strToolKey
                    Case "FontBold" : m_hdDocument.execCommand("Bold", False, Nothing)
                    Case "FontItalic" : m_hdDocument.execCommand("Italic", False, Nothing)
                    Case "FontUnderline" : m_hdDocument.execCommand("Underline", False, Nothing)
                    Case "AlignLeft" : m_hdDocument.execCommand("JustifyLeft", False, Nothing)
                    Case "AlignRight" : m_hdDocument.execCommand("JustifyRight", False, Nothing)
                    Case "AlignCenter" : m_hdDocument.execCommand("JustifyCenter", False, Nothing)
                    Case "AlignJustify" : m_hdDocument.execCommand("JustifyFull", False, Nothing)
                    ' The second argument is true, which makes the browser show its own image
                    ' dialog instead of needing a URL here.
                    Case "InsertImage" : m_hdDocument.execCommand("InsertImage", True, Nothing)
                    Case "InsertLink" : InsertLink()
                    Case "FontColor"

                        Dim loTool As PopupColorPickerTool = CType(e.Tool, PopupColorPickerTool)

                        m_hdDocument.execCommand("ForeColor", False, ColorTranslator.ToHtml(loTool.SelectedColor))

                    Case "FontBackground"

                        Dim loTool As PopupColorPickerTool = CType(e.Tool, PopupColorPickerTool)

                        m_hdDocument.execCommand("BackColor", False, ColorTranslator.ToHtml(loTool.SelectedColor))

                    Case "InsertTable" : InsertTable()
                    Case "InsertRow" : InsertTableRow()
                    Case "InsertColumn" : InsertTableColumn()
                    ' By the time the click is seen, it has already toggled the state button's
                    ' Checked value. Inside a table, that value sets the border of the nearest
                    ' enclosing table. Outside a table, only the button state changes, and
                    ' InsertTable reads that state for the next new table.
                    Case "TableBorders"
                        If IsInTable() Then
                            If CType(e.Tool, StateButtonTool).Checked Then
                                HtmlGetTable(HtmlGetCurrentElement()).border = "1"
                            Else
                                HtmlGetTable(HtmlGetCurrentElement()).border = "0"
                            End If
                        End If
                End Select
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Applies combo, font list and color picker values to the selection. FocusEditor sits after
    ''' the Try so that focus goes back to the document even if the command failed. Without it,
    ''' typing would stay in the toolbar combo.
    ''' </summary>
    Private Sub utmToolbar_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles utmToolbar.ToolValueChanged
        Try
            Select Case e.Tool.Key
                Case "FontFamily"
                    Dim loTool As FontListTool = CType(e.Tool, FontListTool)
                    m_hdDocument.execCommand("FontName", False, loTool.Text)


                Case "FontSize"
                    Dim loTool As ComboBoxTool = CType(e.Tool, ComboBoxTool)
                    ' This is the selected list item's data value, passed on as the browser's size
                    ' argument.
                    m_hdDocument.execCommand("FontSize", False, loTool.Value.ToString)

                Case "FontColor"
                    Dim loTool As PopupColorPickerTool = CType(e.Tool, PopupColorPickerTool)
                    m_hdDocument.execCommand("ForeColor", False, ColorTranslator.ToHtml(loTool.SelectedColor))

                Case "FontBackground"
                    Dim loTool As PopupColorPickerTool = CType(e.Tool, PopupColorPickerTool)
                    m_hdDocument.execCommand("BackColor", False, ColorTranslator.ToHtml(loTool.SelectedColor))

                Case "FormField"
                    Dim loTool As ComboBoxTool = CType(e.Tool, ComboBoxTool)
                    ' The chosen placeholder token goes in as HTML in place of the current
                    ' selection.
                    InsertHtmlAtCursor(CType(loTool.Value, String))
            End Select
        Catch
        End Try

        FocusEditor()
    End Sub

    ''' <summary>
    ''' Gallery items come from Load, and each item's Tag holds the template's message HTML.
    ''' </summary>
    Private Sub utmToolbar_GalleryToolItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.GalleryToolItemEventArgs) Handles utmToolbar.GalleryToolItemClick
        Try
            Select Case e.Tool.Key
                Case "Templates"
                    ' Text is the body's plain text, so a body holding only images or empty markup
                    ' replaces the message without a prompt. Answering No gives focus back and
                    ' leaves the message as it was.
                    If Me.Text.Length > 0 Then
                        If MsgBox("Do you want to overwrite the current message with the selected message template?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Message Template") <> MsgBoxResult.Yes Then
                            FocusEditor()
                            Exit Try
                        End If
                    End If

                    ' Goes through the Html setter, which rewrites the whole document with the
                    ' default style header around the template.
                    Me.Html = DirectCast(e.Item.Tag, String)
                    FocusEditor()
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes the Html getter's output, so referenced local image files are saved embedded as data
    ''' URIs rather than as file paths.
    ''' </summary>
    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click
        Using sfdSaveFileDialog As New SaveFileDialog
            sfdSaveFileDialog.Title = "Save Message"
            sfdSaveFileDialog.Filter = "HTML Files|*.htm; *.html|All Files (*.*)|*.*"
            sfdSaveFileDialog.DefaultExt = ".html"
            If sfdSaveFileDialog.ShowDialog() = DialogResult.OK Then
                File.WriteAllText(sfdSaveFileDialog.FileName, Me.Html)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The file text goes through the Html setter, which places the whole text inside the body of
    ''' its own wrapper rather than writing it as the full document.
    ''' </summary>
    Private Sub butLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLoad.Click
        Using ofdOpenFileDialog As New OpenFileDialog
            ofdOpenFileDialog.Title = "Load Message"
            ofdOpenFileDialog.Filter = "HTML Files|*.htm; *.html|All Files (*.*)|*.*"
            ofdOpenFileDialog.DefaultExt = ".html"
            If ofdOpenFileDialog.ShowDialog() = DialogResult.OK Then
                m_hdDocument.open()
                Me.Html = File.ReadAllText(ofdOpenFileDialog.FileName)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Runs repeatedly and does three jobs in order. It applies the default font once, writes any
    ''' HTML that was queued before the document existed, and then mirrors the selection's
    ''' formatting onto the toolbar.
    ''' </summary>
    Private Sub timFormStateTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timFormStateTimer.Tick
        Try
            If m_blnFirstRun Then
                m_hdDocument.execCommand("FontName", False, "Tahoma")
                m_hdDocument.execCommand("FontSize", False, "3")
                m_blnFirstRun = False
            End If

            ' Write only happens between open and close, and close sits in Finally so that a
            ' failed write does not leave the document open.
            If m_strHtmlToLoad IsNot Nothing Then
                m_hdDocument.open()
                Try
                    m_hdDocument.write(m_strHtmlToLoad)
                Finally
                    m_hdDocument.close()
                End Try
                m_strHtmlToLoad = Nothing
            End If

            ' The toolbar events are switched off before tool values are set from code. Otherwise,
            ' setting FontFamily's text or a button's Checked state would fire ToolValueChanged or
            ' ToolClick, which would run the same command on the selection again.
            If Not m_hdDocument Is Nothing Then
                utmToolbar.EventManager.SetEnabled(ToolbarEventIds.ToolValueChanged, False)
                utmToolbar.EventManager.SetEnabled(ToolbarEventIds.ToolClick, False)
                ' queryCommandValue returns an Object, which is cast to String for the font list.
                CType(utmToolbar.Tools("FontFamily"), FontListTool).Text = CType(m_hdDocument.queryCommandValue("FontName"), String)
                ' queryCommandValue gives the HTML size 1 to 7, the same scale as the FontSize
                ' list's data values; size 3 shows as "12". A selection of mixed sizes gives no value,
                ' which shows as no size.
                CType(utmToolbar.Tools("FontSize"), ComboBoxTool).Value = Convert.ToString(m_hdDocument.queryCommandValue("FontSize"))
                ' queryCommandState is true only when the selection carries the format, so each
                ' button shows pressed or released to match the text.
                CType(utmToolbar.Tools("FontBold"), StateButtonTool).Checked = m_hdDocument.queryCommandState("Bold")
                CType(utmToolbar.Tools("FontItalic"), StateButtonTool).Checked = m_hdDocument.queryCommandState("Italic")
                CType(utmToolbar.Tools("FontUnderline"), StateButtonTool).Checked = m_hdDocument.queryCommandState("Underline")

                CType(utmToolbar.Tools("AlignLeft"), StateButtonTool).Checked = m_hdDocument.queryCommandState("JustifyLeft")
                CType(utmToolbar.Tools("AlignCenter"), StateButtonTool).Checked = m_hdDocument.queryCommandState("JustifyCenter")
                CType(utmToolbar.Tools("AlignRight"), StateButtonTool).Checked = m_hdDocument.queryCommandState("JustifyRight")
                CType(utmToolbar.Tools("AlignJustify"), StateButtonTool).Checked = m_hdDocument.queryCommandState("JustifyFull")

                ' InsertTable stays enabled everywhere, while the row, column and delete tools are
                ' enabled only when the selection is inside a table. TableBorders shows checked
                ' only when the table's border attribute is exactly "1". Any other value, such as
                ' "2" or an empty attribute, shows it unchecked.
                If IsInTable() Then
                    Dim htTable As HTMLTable = HtmlGetTable(HtmlGetCurrentElement)
                    If htTable IsNot Nothing Then
                        If DirectCast(htTable.border, String) = "1" Then
                            CType(utmToolbar.Tools("TableBorders"), StateButtonTool).Checked = True
                        Else
                            CType(utmToolbar.Tools("TableBorders"), StateButtonTool).Checked = False
                        End If
                    End If
                    CType(utmToolbar.Tools("InsertTable"), ButtonTool).SharedProps.Enabled = True
                    CType(utmToolbar.Tools("InsertRow"), ButtonTool).SharedProps.Enabled = True
                    CType(utmToolbar.Tools("InsertColumn"), ButtonTool).SharedProps.Enabled = True
                    CType(utmToolbar.Tools("DeleteRow"), ButtonTool).SharedProps.Enabled = True
                    CType(utmToolbar.Tools("DeleteColumn"), ButtonTool).SharedProps.Enabled = True
                Else
                    CType(utmToolbar.Tools("InsertTable"), ButtonTool).SharedProps.Enabled = True
                    CType(utmToolbar.Tools("InsertRow"), ButtonTool).SharedProps.Enabled = False
                    CType(utmToolbar.Tools("InsertColumn"), ButtonTool).SharedProps.Enabled = False
                    CType(utmToolbar.Tools("DeleteRow"), ButtonTool).SharedProps.Enabled = False
                    CType(utmToolbar.Tools("DeleteColumn"), ButtonTool).SharedProps.Enabled = False
                End If
            End If
        Catch
        Finally
            ' Re-enabled in reverse order of disabling, also when the tick failed part way.
            utmToolbar.EventManager.SetEnabled(ToolbarEventIds.ToolClick, True)
            utmToolbar.EventManager.SetEnabled(ToolbarEventIds.ToolValueChanged, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a blank page that carries the default body font and collapsed table borders. It then
    ''' takes that page's DOM as the editable document and switches on design mode, which makes the
    ''' page editable.
    ''' </summary>
    Private Sub TextEditorControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        wbEditor.DocumentText = "<html><head><style>body {font-family:Tahoma,sans-serif;font-size:12pt;} table {border-collapse:collapse;}</style></head><body></body></html>"
        ' Where the browser gives no document (Mono's WebBrowser), the stand-in editing engine's document takes its place.
        m_hdDocument = If(wbEditor.Document Is Nothing, New HTMLDocumentClass(wbEditor), CType(wbEditor.Document.DomDocument, IHTMLDocument2))
        m_hdDocument.designMode = "On"

        ' The template query is skipped in the designer, so opening the control in the designer
        ' touches no database. Each row becomes a gallery item with its ID as key, Name as caption
        ' and Message as Tag. The rows are filtered by the message type parameter built from 1.
        If Not Me.DesignMode Then
            For Each dtrDataRow As clsDbqMessageTemplate.clsDrqMessageTemplate In clsDbqMessageTemplate.GetDataTable(New SqlParameter() {clsDbqMessageTemplate.ParamMessageTypeID(1)}).Rows
                Dim gtiTemplateItem As New GalleryToolItem(CStr(dtrDataRow.MessageTemplateID), dtrDataRow.Name)
                gtiTemplateItem.Tag = dtrDataRow.Message
                CType(utmToolbar.Tools("Templates"), PopupGalleryTool).Items.Add(gtiTemplateItem)
            Next
        End If

        ' Every Load adds the whole placeholder array to the FormField list.
        CType(utmToolbar.Tools("FormField"), ComboBoxTool).ValueList.ValueListItems.AddRange(m_avliTemplates)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns the body's plain text, or an empty string when there is no document, no body or no
    ''' text. The template handler uses it to decide whether to ask before overwriting. The setter
    ''' does nothing until a body exists.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Public Overrides Property Text() As String
        Get
            If m_hdDocument IsNot Nothing AndAlso m_hdDocument.body IsNot Nothing AndAlso m_hdDocument.body.innerText IsNot Nothing Then
                Return m_hdDocument.body.innerText
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)
            If m_hdDocument IsNot Nothing AndAlso m_hdDocument.body IsNot Nothing Then
                m_hdDocument.body.innerText = HttpUtility.HtmlEncode(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the queued text first and otherwise the body's inner HTML. Both pass
    ''' through InlineImages, so callers always get images embedded. The setter queues the value
    ''' when there is no document yet. Otherwise it rewrites the document with the style header, and
    ''' Nothing produces an empty body.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Public Property Html() As String
        Get
            If Not m_strHtmlToLoad Is Nothing Then
                Return InlineImages(m_strHtmlToLoad)
            End If

            If Not m_hdDocument Is Nothing AndAlso Not m_hdDocument.body Is Nothing AndAlso Not m_hdDocument.body.innerHTML Is Nothing Then
                Return InlineImages(m_hdDocument.body.innerHTML)
            End If

            Return String.Empty
        End Get
        Set(ByVal value As String)
            If m_hdDocument Is Nothing Then
                m_strHtmlToLoad = value
            Else
                ' Opening the document discards its current content, so the write that follows
                ' replaces the message instead of adding to it.
                m_hdDocument.open()

                Try
                    If value Is Nothing Then
                        m_hdDocument.write("<html><head><style>body {font-family:Tahoma,sans-serif;font-size:12pt;} table {border-collapse:collapse;}</style></head><body></body></html>")
                    Else
                        m_hdDocument.write("<html><head><style>body {font-family:Tahoma,sans-serif;font-size:12pt;} table {border-collapse:collapse;}</style></head><body>" & value & "</body></html>")
                    End If
                Finally
                    m_hdDocument.close()
                End Try
            End If

        End Set
    End Property

    ''' <summary>
    ''' Enables or disables the Templates gallery tool directly, with no state stored in the
    ''' control.
    ''' </summary>
    Public Property EnableTemplates() As Boolean
        Get
            Return Me.utmToolbar.Tools("Templates").SharedProps.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.utmToolbar.Tools("Templates").SharedProps.Enabled = value
        End Set
    End Property

#End Region

#Region " Methods "

#Region " Table Functions "

    ''' <summary>
    ''' Finds the element behind the selection in one of three ways. A control selection gives its
    ''' first selected element, while a text selection or a bare caret gives the range's parent
    ''' element. Any other selection type returns false. It then climbs through ancestors, comparing
    ''' lower-cased tag names with "table". A caret anywhere inside a nested table also returns
    ''' true.
    ''' </summary>
    Private Function IsInTable() As Boolean

        Dim iseSelection As IHTMLSelectionObject = m_hdDocument.selection
        Dim iheElement As IHTMLElement

        Select Case iseSelection.type
            Case "Control"
                iheElement = CType(iseSelection.createRange(), IHTMLControlRange).item(0)
            Case "Text"
                iheElement = CType(iseSelection.createRange(), IHTMLTxtRange).parentElement
            Case "None"
                iheElement = CType(iseSelection.createRange(), IHTMLTxtRange).parentElement()
            Case Else
                Return False
        End Select

        Do While Not iheElement Is Nothing

            If iheElement.tagName.ToLower = "table" Then
                Return True
            End If

            iheElement = iheElement.parentElement
        Loop

        Return False

    End Function

    ''' <summary>
    ''' Inserts a one-cell table with placeholder text at the caret. Its border follows the current
    ''' state of the TableBorders button.
    ''' </summary>
    Private Sub InsertTable()
        If CType(utmToolbar.Tools("TableBorders"), StateButtonTool).Checked Then
            InsertHtmlAtCursor("<table border=1><tr><td>New table</td></tr></table>")
        Else
            InsertHtmlAtCursor("<table><tr><td>New table</td></tr></table>")
        End If
    End Sub

    ''' <summary>
    ''' Climbs from the selection to its cell, then the row, then the table. If the caret is not
    ''' inside a td, the row and table lookups get Nothing, so nothing is inserted. The new row gets
    ''' one plain cell per column of the widest row. For example, rows with colSpans (2,1) and (1,1)
    ''' give a width of 3, so three single cells are added.
    ''' </summary>
    Private Sub InsertTableRow()
        Dim heElement As IHTMLElement = HtmlGetCurrentElement()
        Dim htCell As HTMLTableCell = HtmlGetTableCell(heElement)
        Dim htRow As HTMLTableRow = HtmlGetTableRow(htCell)
        Dim htTable As HTMLTable = HtmlGetTable(htRow)

        If Not htTable Is Nothing Then
            Dim intWidth As Integer = HtmlGetTableWidthInCells(htTable)
            ' rowIndex is the row's position in the whole table, so inserting at that index plus
            ' one places the new row directly below the current one.
            Dim htNewRow As HTMLTableRow = htTable.insertRow(htRow.rowIndex + 1)
            For int As Integer = 0 To intWidth - 1
                htNewRow.insertCell()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds a cell to each row, walking the rows as sibling DOM nodes from the first row. For each
    ''' row, the current cell's cellIndex is passed as a column position and mapped to that row's
    ''' cell index, and the new cell goes just after it. Example: with cellIndex 1 and a row with
    ''' colSpans (2,1), column 1 falls in cell 0, so the new cell is inserted at 1.
    ''' </summary>
    Private Sub InsertTableColumn()
        Dim heElement As IHTMLElement = HtmlGetCurrentElement()
        Dim htCell As HTMLTableCell = HtmlGetTableCell(heElement)
        Dim htRow As HTMLTableRow = HtmlGetTableRow(htCell)
        Dim htTable As HTMLTable = HtmlGetTable(htRow)
        Dim intCellIndex As Integer

        If Not htTable Is Nothing Then
            Dim hdRowNode As IHTMLDOMNode = CType(htTable.rows.item(Nothing, 0), IHTMLDOMNode)
            Dim intRowIndex As Integer = 0
            Dim htRow2 As HTMLTableRow
            ' Non-row siblings such as text nodes are skipped without advancing intRowIndex. The
            ' count therefore matches each row's position in the rows collection only while all
            ' rows share the first row's parent.
            Do While Not hdRowNode Is Nothing
                If TypeOf hdRowNode Is HTMLTableRow Then
                    htRow2 = CType(hdRowNode, HTMLTableRow)
                    intCellIndex = HtmlGetTableCellIndex(htTable, intRowIndex, htCell.cellIndex)
                    htRow2.insertCell(intCellIndex + 1)
                    intRowIndex += 1
                End If
                hdRowNode = hdRowNode.nextSibling
            Loop
        End If
    End Sub

#End Region

#Region " HTML Functions "

    ''' <summary>
    ''' Focuses the browser control first and then the body element, so that keystrokes reach the
    ''' editable document and not just the host control.
    ''' </summary>
    Private Sub FocusEditor()
        wbEditor.Focus()
        If m_hdDocument IsNot Nothing AndAlso m_hdDocument.body IsNot Nothing Then
            CType(m_hdDocument.body, IHTMLElement2).focus()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same selection dispatch as IsInTable. It returns the selected control element, or
    ''' the element that contains the text range or caret, and returns Nothing for any other
    ''' selection type.
    ''' </summary>
    Private Function HtmlGetCurrentElement() As IHTMLElement
        Dim iseSelection As IHTMLSelectionObject = m_hdDocument.selection
        Dim iheElement As IHTMLElement

        ' Work out the selected element
        Select Case iseSelection.type
            Case "Control"
                iheElement = CType(iseSelection.createRange(), IHTMLControlRange).item(0)
            Case "Text"
                iheElement = CType(iseSelection.createRange(), IHTMLTxtRange).parentElement
            Case "None"
                iheElement = CType(iseSelection.createRange(), IHTMLTxtRange).parentElement()
            Case Else
                Return Nothing
        End Select

        Return iheElement
    End Function

    ''' <summary>
    ''' The check starts at the given element itself and then climbs parents, returning the nearest
    ''' td. A Nothing argument returns Nothing at once, which lets the callers chain lookups safely.
    ''' </summary>
    Private Function HtmlGetTableCell(ByVal heElement As IHTMLElement) As HTMLTableCell

        ' Find a table cell from the current selection
        Do Until heElement Is Nothing
            If heElement.tagName.ToLower() = "td" Then
                Return CType(heElement, HTMLTableCell)
            End If
            heElement = heElement.parentElement
        Loop

        Return Nothing
    End Function

    ''' <summary>
    ''' Same climb as the cell lookup, returning the nearest tr ancestor or Nothing.
    ''' </summary>
    Private Function HtmlGetTableRow(ByVal heElement As IHTMLElement) As HTMLTableRow

        ' Find a table row from the current selection
        Do Until heElement Is Nothing
            If heElement.tagName.ToLower() = "tr" Then
                Return CType(heElement, HTMLTableRow)
            End If
            heElement = heElement.parentElement
        Loop

        Return Nothing
    End Function

    ''' <summary>
    ''' Same climb again, so inside nested tables this returns the innermost table that contains the
    ''' element.
    ''' </summary>
    Private Function HtmlGetTable(ByVal heElement As IHTMLElement) As HTMLTable

        ' Find a table from the current selection
        Do Until heElement Is Nothing
            If heElement.tagName.ToLower() = "table" Then
                Return CType(heElement, HTMLTable)
            End If
            heElement = heElement.parentElement
        Loop

        Return Nothing
    End Function

    ''' <summary>
    ''' Sums colSpan across each row's cells and keeps the largest total. Example: rows with
    ''' colSpans (2,1) and (1,1) give 3 and 2, so the width is 3. A table with no rows returns 0.
    ''' rowSpan is not taken into account.
    ''' </summary>
    Private Function HtmlGetTableWidthInCells(ByVal htTable As HTMLTable) As Integer

        ' Get the width from the table
        ' Multiple columns can also effect the number of columns
        ' So find the longest row and add up the column spans to get the table width.
        Dim htRow As HTMLTableRow
        Dim intColumns As Integer
        Dim intWidth As Integer

        For intRowIndex As Integer = 0 To htTable.rows.length - 1
            htRow = htTable.rows.item(Nothing, intRowIndex)
            intColumns = 0
            For intCellIndex = 0 To htRow.cells.length - 1
                Dim htCell As HTMLTableCell = htRow.cells.item(Nothing, intCellIndex)
                intColumns += htCell.colSpan
            Next
            If intColumns > intWidth Then
                intWidth = intColumns
            End If
        Next

        Return intWidth
    End Function

    ''' <summary>
    ''' Adds up the colSpans of the row's cells and returns the first cell whose running total
    ''' passes the requested column. Example: with colSpans (2,1,1) and column 2, the totals are 2
    ''' and then 3, so the result is cell 1. A column past the row's end returns the last cell
    ''' index, which is -1 for a row with no cells.
    ''' </summary>
    Private Function HtmlGetTableCellIndex(ByVal htTable As HTMLTable, ByVal intRow As Integer, ByVal intColumn As Integer) As Integer

        ' For one row get the cell index from a column index
        ' No column index exists because of column spans so we have to calculate it
        Dim intColumn2 As Integer
        Dim htRow As HTMLTableRow
        Dim htCell As HTMLTableCell

        htRow = htTable.rows.item(Nothing, intRow)
        For intCellIndex = 0 To htRow.cells.length - 1
            htCell = htRow.cells.item(Nothing, intCellIndex)
            intColumn2 += htCell.colSpan
            If intColumn2 > intColumn Then
                Return intCellIndex
            End If
        Next

        Return htRow.cells.length - 1
    End Function

    ''' <summary>
    ''' The selection range is cast to a text range, so a control selection such as a selected image
    ''' fails the cast and the caller's Catch absorbs it. pasteHTML replaces the selected text.
    ''' Collapsing to the end and then selecting puts the caret just after the inserted HTML, so the
    ''' next insert follows it.
    ''' </summary>
    Private Sub InsertHtmlAtCursor(ByVal strHtml As String)
        Dim iteRange As IHTMLTxtRange = CType(m_hdDocument.selection.createRange, IHTMLTxtRange)

        iteRange.pasteHTML(strHtml)
        iteRange.collapse(False)
        iteRange.select()
    End Sub

    ''' <summary>
    ''' Group 1 of the pattern is the src value, including its closing quote and an opening quote if
    ''' there is one. Sources that are not already data URIs and that name an existing local file
    ''' are replaced with a double-quoted base64 data URI. Example: a src group of "C:\a.png"
    ''' becomes "data:" plus the registry type for .png, then ";base64," and the file bytes. All
    ''' other text, including unreplaced sources, is copied unchanged.
    ''' </summary>
    Private Function InlineImages(ByVal strHtml As String) As Object
        Dim strResult As String = ""
        Dim macImageMatches As MatchCollection = Regex.Matches(strHtml, "<img[^>]*?src\s*=\s*([""']?[^'"">]+?['""])[^>]*?>", RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        Dim intMatchIndex As Integer = 0
        Dim strMatchPart As String
        Dim strMatchFileName As String
        Dim abytMatchData() As Byte
        Dim strMatchMimeType As String

        For Each macMatch As Match In macImageMatches
            strMatchPart = macMatch.Groups(1).Value

            If Not strMatchPart.StartsWith("data:") Then
                strMatchFileName = strMatchPart.Trim(""""c)

                If File.Exists(strMatchFileName) Then
                    abytMatchData = File.ReadAllBytes(strMatchFileName)
                    strMatchMimeType = GetMimeType(strMatchFileName)

                    abytMatchData = File.ReadAllBytes(strMatchFileName)
                    strMatchPart = String.Format("data:{0};base64,{1}", strMatchMimeType, Convert.ToBase64String(abytMatchData))

                    ' Copies the text from the end of the last replaced src up to the start of
                    ' this one, then adds the new quoted URI. intMatchIndex moves only when
                    ' something is replaced, so skipped matches are copied later as part of the
                    ' gap.
                    strResult &= strHtml.Substring(intMatchIndex, macMatch.Groups(1).Index - intMatchIndex) & """" & strMatchPart & """"
                    intMatchIndex = macMatch.Groups(1).Index + macMatch.Groups(1).Length
                End If
            End If
        Next

        ' Appends whatever follows the last replacement. When nothing matched, this copies the
        ' whole input, and empty input gives an empty result.
        If intMatchIndex < strHtml.Length Then
            strResult &= strHtml.Substring(intMatchIndex)
        End If

        Return strResult
    End Function

    ''' <summary>
    ''' Pre-fills the URL prompt with the existing link when the selection is exactly one anchor, or
    ''' an image directly inside an anchor. An empty or cancelled prompt returns an empty string, so
    ''' no link is made. Otherwise CreateLink wraps the selection in a link to the entered URL.
    ''' </summary>
    Private Sub InsertLink()
        Dim strDefaultUrl As String = Nothing

        Select Case m_hdDocument.selection.type.ToLower
            Case "text"
                Dim iheRange As IHTMLTxtRange = CType(m_hdDocument.selection.createRange(), IHTMLTxtRange)
                If iheRange IsNot Nothing AndAlso Not String.IsNullOrEmpty(iheRange.htmlText) Then
                    ' The pattern is anchored to the whole selected HTML and needs href as the
                    ' only, double-quoted attribute. A selection with text around the link, or
                    ' with other attributes, leaves the prompt empty.
                    Dim rexValidateLink As New Regex("^\s*<a href=""([^""]+)"">[^<]+</a>\s*$", RegexOptions.CultureInvariant Or RegexOptions.IgnoreCase)
                    Dim maMatch As Match = rexValidateLink.Match(iheRange.htmlText)
                    If maMatch.Success Then
                        strDefaultUrl = maMatch.Groups(1).Value
                    End If
                End If
            Case "control"
                Dim icrCellRange As IHTMLControlRange = CType(m_hdDocument.selection.createRange(), IHTMLControlRange)
                If icrCellRange IsNot Nothing AndAlso icrCellRange.length > 0 Then
                    Dim iheElement As IHTMLElement = icrCellRange.item(0)
                    If iheElement IsNot Nothing AndAlso String.Compare(iheElement.tagName, "img", True) = 0 Then
                        iheElement = iheElement.parentElement
                        If iheElement IsNot Nothing AndAlso String.Compare(iheElement.tagName, "a", True) = 0 Then
                            strDefaultUrl = CStr(iheElement.getAttribute("href", 0))
                        End If
                    End If
                End If
        End Select

        strDefaultUrl = InputBox("Enter URL", "Insert Link", strDefaultUrl)
        If Not String.IsNullOrEmpty(strDefaultUrl) Then
            m_hdDocument.execCommand("CreateLink", False, strDefaultUrl)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the lower-cased file extension under HKEY_CLASSES_ROOT and reads its "Content Type"
    ''' value. It keeps "application/unknown" when the key is missing or the value is not a string.
    ''' The key is closed inside the Try and disposed in Finally, so it is released even if the read
    ''' throws.
    ''' </summary>
    Private Function GetMimeType(ByVal strFile As String) As String
        Dim strMimeType As String = "application/unknown"
        Dim objMimeType As Object
        Dim strExt As String = Path.GetExtension(strFile).ToLower()
        Dim rkRegKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(strExt)

        Try

            If Not rkRegKey Is Nothing Then
                objMimeType = rkRegKey.GetValue("Content Type")
                If Not objMimeType Is Nothing AndAlso TypeOf objMimeType Is String Then
                    strMimeType = CType(objMimeType, String)
                End If
                rkRegKey.Close()
            End If
        Finally
            If Not rkRegKey Is Nothing Then
                CType(rkRegKey, IDisposable).Dispose()
            End If
        End Try

        Return strMimeType
    End Function

#End Region

#End Region

End Class
