' Stand-in for the browser's HTML editing engine (mshtml): HTMLDocumentClass, an HTML document kept as its
' HTML text (head, body, tail), written from the program's caller TextEditorControl, for use where the
' WebBrowser gives no document of its own (Mono's WebBrowser has no engine here: its Document stays Nothing).
' The selection is a range of the body's HTML text. Editing commands change that text: Bold/Italic/Underline
' wrap the selection in <b>/<i>/<u> (or take the tags off when the selection is exactly such an element's
' content), FontName/FontSize/ForeColor/BackColor in <font face|size|color|style>, CreateLink in <a href>,
' InsertImage puts <img src> in its place, InsertUnorderedList/InsertOrderedList make <ul>/<ol> items of it,
' and Justify* set the align of the enclosing block (or put the text around the caret in a <p align>).
' queryCommandState/Value read the same markup around the selection. Created with a host control, the document
' is shown and edited in an HTML source edit box (HTMLEditBox) laid over that control, which it hides.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace mshtml

    Public Class HTMLDocumentClass
        Implements IHTMLDocument2

        Private m_strHead As String = ""
        Private m_strBody As String = ""
        Private m_strTail As String = ""
        Private m_sbWritten As Text.StringBuilder
        Private m_strDesignMode As String = "Inherit"
        Private m_intSelStart As Integer
        Private m_intSelLength As Integer
        Private m_intVersion As Integer
        Private m_htTree As HtmlTree
        Private m_intTreeVersion As Integer = -1
        Private ReadOnly m_ebBox As HTMLEditBox
        Private m_intBoxSeenStart As Integer = -1
        Private m_intBoxSeenLength As Integer = -1

        ''' <summary>A document not shown anywhere.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A document shown and edited in an edit box that takes the host control's place.</summary>
        Public Sub New(ctlHost As Control)
            m_ebBox = New HTMLEditBox(Me)
            m_ebBox.ReadOnly = True
            If ctlHost.Parent IsNot Nothing Then
                PlaceBox(ctlHost)
            Else
                AddHandler ctlHost.ParentChanged, Sub(sender, e) If ctlHost.Parent IsNot Nothing AndAlso m_ebBox.Parent Is Nothing Then PlaceBox(ctlHost)
            End If
        End Sub

        Private Sub PlaceBox(ctlHost As Control)
            m_ebBox.Bounds = ctlHost.Bounds
            m_ebBox.Anchor = ctlHost.Anchor
            m_ebBox.Dock = ctlHost.Dock
            m_ebBox.TabIndex = ctlHost.TabIndex
            ctlHost.Parent.Controls.Add(m_ebBox)
            m_ebBox.BringToFront()
            ctlHost.Visible = False
        End Sub

        ''' <summary>The edit box showing the document (Nothing for a document not shown).</summary>
        Public ReadOnly Property EditBox As HTMLEditBox
            Get
                Return m_ebBox
            End Get
        End Property

        ' ---------------- text and selection ----------------

        ''' <summary>The body's HTML text.</summary>
        Friend ReadOnly Property BodyHtml As String
            Get
                Return m_strBody
            End Get
        End Property

        Friend Function Tree() As HtmlTree
            If m_intTreeVersion <> m_intVersion Then
                m_htTree = HtmlTree.Parse(m_strBody)
                m_intTreeVersion = m_intVersion
            End If
            Return m_htTree
        End Function

        ''' <summary>Replaces the body text and puts the caret at its start.</summary>
        Friend Sub SetBody(strHtml As String)
            m_strBody = If(strHtml, "")
            m_intVersion += 1
            m_intSelStart = 0
            m_intSelLength = 0
            PushToBox()
        End Sub

        ''' <summary>Replaces [intStart, intStart+intLength) of the body with strText. The selection moves with
        ''' the text after the change; a selection inside the replaced part goes to its end.</summary>
        Friend Sub Splice(intStart As Integer, intLength As Integer, strText As String)
            SyncFromBox()
            m_strBody = m_strBody.Substring(0, intStart) & strText & m_strBody.Substring(intStart + intLength)
            m_intVersion += 1
            Dim intSelEnd As Integer = MovePosition(m_intSelStart + m_intSelLength, intStart, intLength, strText.Length)
            m_intSelStart = MovePosition(m_intSelStart, intStart, intLength, strText.Length)
            m_intSelLength = Math.Max(0, intSelEnd - m_intSelStart)
            PushToBox()
        End Sub

        Private Shared Function MovePosition(intPosition As Integer, intStart As Integer, intLength As Integer, intNewLength As Integer) As Integer
            If intPosition <= intStart Then Return intPosition
            If intPosition >= intStart + intLength Then Return intPosition - intLength + intNewLength
            Return intStart + intNewLength
        End Function

        Friend Sub SetSelection(intStart As Integer, intLength As Integer)
            SyncFromBox()
            m_intSelStart = Math.Max(0, Math.Min(intStart, m_strBody.Length))
            m_intSelLength = Math.Max(0, Math.Min(intLength, m_strBody.Length - m_intSelStart))
            PushSelectionToBox()
        End Sub

        Friend ReadOnly Property SelectionStart As Integer
            Get
                SyncFromBox()
                Return m_intSelStart
            End Get
        End Property

        Friend ReadOnly Property SelectionLength As Integer
            Get
                SyncFromBox()
                Return m_intSelLength
            End Get
        End Property

        ' The box is the view: its text is the body; its selection is taken when the user has moved it (the
        ' box's own selection can't always be set exactly, so the document keeps the one it set).
        Private Sub SyncFromBox()
            If m_ebBox Is Nothing Then Return
            Dim intStart As Integer = m_ebBox.SelectionStart
            Dim intLength As Integer = m_ebBox.SelectedText.Length
            If intStart <> m_intBoxSeenStart OrElse intLength <> m_intBoxSeenLength Then
                m_intSelStart = Math.Min(intStart, m_strBody.Length)
                m_intSelLength = Math.Min(intLength, m_strBody.Length - m_intSelStart)
                m_intBoxSeenStart = intStart
                m_intBoxSeenLength = intLength
            End If
        End Sub

        ''' <summary>Called by the edit box when the user changed its text.</summary>
        Friend Sub TakeTextFromBox()
            m_strBody = m_ebBox.Text
            m_intVersion += 1
            m_intBoxSeenStart = -1
            SyncFromBox()
        End Sub

        Private Sub PushToBox()
            If m_ebBox Is Nothing Then Return
            m_ebBox.ShowText(m_strBody)
            m_strBody = m_ebBox.Text
            PushSelectionToBox()
        End Sub

        Private Sub PushSelectionToBox()
            If m_ebBox Is Nothing Then Return
            m_ebBox.Select(m_intSelStart, m_intSelLength)
            m_intBoxSeenStart = m_ebBox.SelectionStart
            m_intBoxSeenLength = m_ebBox.SelectedText.Length
        End Sub

        Friend Sub FocusBox()
            If m_ebBox IsNot Nothing Then m_ebBox.Focus()
        End Sub

        ''' <summary>The element node of a selection that is exactly one image or table, else Nothing.</summary>
        Friend Function ControlSelection() As HtmlNode
            Dim intStart As Integer = SelectionStart
            Dim intLength As Integer = SelectionLength
            If intLength = 0 Then Return Nothing
            Dim hnNode As HtmlNode = Tree.StartingAt(intStart)
            If hnNode IsNot Nothing AndAlso (hnNode.Name = "img" OrElse hnNode.Name = "table") AndAlso hnNode.CloseEnd = intStart + intLength Then Return hnNode
            Return Nothing
        End Function

        ''' <summary>The innermost element around the selection.</summary>
        Friend Function SelectionNode() As HtmlNode
            Dim hnControl As HtmlNode = ControlSelection()
            If hnControl IsNot Nothing Then Return hnControl
            Return Tree.Containing(SelectionStart, SelectionStart + SelectionLength)
        End Function

        ' ---------------- IHTMLDocument2 ----------------

        Public ReadOnly Property body As IHTMLElement Implements IHTMLDocument2.body
            Get
                Return HTMLElementNode.Create(Me, Tree.Root)
            End Get
        End Property

        ''' <summary>"On" makes the document editable; "Off" or "Inherit" leave it read-only.</summary>
        Public Property designMode As String Implements IHTMLDocument2.designMode
            Get
                Return m_strDesignMode
            End Get
            Set(value As String)
                m_strDesignMode = value
                If m_ebBox IsNot Nothing Then m_ebBox.ReadOnly = Not String.Equals(value, "On", StringComparison.OrdinalIgnoreCase)
            End Set
        End Property

        Public ReadOnly Property selection As IHTMLSelectionObject Implements IHTMLDocument2.selection
            Get
                Return New HTMLSelectionObjectClass(Me)
            End Get
        End Property

        ''' <summary>Clears the document and starts collecting written text (shown on close).</summary>
        Public Function open(Optional url As String = "text/html", Optional name As Object = Nothing, Optional features As Object = Nothing, Optional replace As Object = Nothing) As Object Implements IHTMLDocument2.open
            m_sbWritten = New Text.StringBuilder
            m_strHead = ""
            m_strTail = ""
            SetBody("")
            Return Me
        End Function

        ''' <summary>Writes HTML into the document (opening it first if it is closed).</summary>
        Public Sub write(ParamArray psarray As Object()) Implements IHTMLDocument2.write
            If m_sbWritten Is Nothing Then open()
            For Each objText In psarray
                m_sbWritten.Append(Convert.ToString(objText))
            Next
        End Sub

        ''' <summary>Ends writing: the written HTML becomes the document (its body part is what is edited).</summary>
        Public Sub close() Implements IHTMLDocument2.close
            If m_sbWritten Is Nothing Then Return
            Dim strAll As String = m_sbWritten.ToString
            m_sbWritten = Nothing
            Dim maBody As Match = Regex.Match(strAll, "<body\b[^>]*>", RegexOptions.IgnoreCase)
            Dim intBodyStart, intBodyEnd As Integer
            If maBody.Success Then
                intBodyStart = maBody.Index + maBody.Length
            Else
                Dim maHead As Match = Regex.Match(strAll, "</head\s*>", RegexOptions.IgnoreCase)
                intBodyStart = If(maHead.Success, maHead.Index + maHead.Length, 0)
            End If
            Dim maEnd As Match = Regex.Match(strAll.Substring(intBodyStart), "</body\s*>|</html\s*>", RegexOptions.IgnoreCase)
            intBodyEnd = If(maEnd.Success, intBodyStart + maEnd.Index, strAll.Length)
            m_strHead = strAll.Substring(0, intBodyStart)
            m_strTail = strAll.Substring(intBodyEnd)
            SetBody(strAll.Substring(intBodyStart, intBodyEnd - intBodyStart))
        End Sub

        ''' <summary>The whole document's HTML (head, body and tail).</summary>
        Public ReadOnly Property documentHtml As String
            Get
                Return m_strHead & m_strBody & m_strTail
            End Get
        End Property

        Public Function execCommand(cmdID As String, Optional showUI As Boolean = False, Optional value As Object = Nothing) As Boolean Implements IHTMLDocument2.execCommand
            Dim strValue As String = If(value Is Nothing, Nothing, Convert.ToString(value))
            Select Case If(cmdID, "").ToLowerInvariant
                Case "bold" : Return ToggleInline("b", "b", "strong")
                Case "italic" : Return ToggleInline("i", "i", "em")
                Case "underline" : Return ToggleInline("u", "u")
                Case "justifyleft" : Return SetAlign("left")
                Case "justifycenter" : Return SetAlign("center")
                Case "justifyright" : Return SetAlign("right")
                Case "justifyfull" : Return SetAlign("justify")
                Case "fontname" : Return SetFontAttribute("face", strValue)
                Case "fontsize" : Return SetFontAttribute("size", strValue)
                Case "forecolor" : Return SetFontAttribute("color", strValue)
                Case "backcolor" : Return SetFontAttribute("style", If(strValue Is Nothing, Nothing, "background-color: " & strValue))
                Case "createlink" : Return CreateLink(strValue)
                Case "insertimage" : Return InsertImage(strValue, showUI)
                Case "insertunorderedlist" : Return InsertList("ul")
                Case "insertorderedlist" : Return InsertList("ol")
                Case Else : Return False
            End Select
        End Function

        Public Function queryCommandState(cmdID As String) As Boolean Implements IHTMLDocument2.queryCommandState
            Dim hnNode As HtmlNode = SelectionNode()
            Select Case If(cmdID, "").ToLowerInvariant
                Case "bold" : Return hnNode.Ancestor("b", "strong") IsNot Nothing
                Case "italic" : Return hnNode.Ancestor("i", "em") IsNot Nothing
                Case "underline" : Return hnNode.Ancestor("u") IsNot Nothing
                Case "justifyleft" : Return BlockAlign(hnNode) = "left"
                Case "justifycenter" : Return BlockAlign(hnNode) = "center"
                Case "justifyright" : Return BlockAlign(hnNode) = "right"
                Case "justifyfull" : Return BlockAlign(hnNode) = "justify"
                Case "insertunorderedlist" : Return hnNode.Ancestor("ul") IsNot Nothing
                Case "insertorderedlist" : Return hnNode.Ancestor("ol") IsNot Nothing
                Case Else : Return False
            End Select
        End Function

        ''' <summary>FontName: the nearest font face, else the body's font-family style; FontSize: the nearest
        ''' font size (1 to 7), else 3, HTML's normal size.</summary>
        Public Function queryCommandValue(cmdID As String) As Object Implements IHTMLDocument2.queryCommandValue
            Dim hnNode As HtmlNode = SelectionNode()
            Select Case If(cmdID, "").ToLowerInvariant
                Case "fontname"
                    Dim strFace As String = NearestAttribute(hnNode, "font", "face")
                    If strFace IsNot Nothing Then Return strFace.Split(","c)(0).Trim.Trim(""""c, "'"c)
                    Dim maFamily As Match = Regex.Match(m_strHead, "font-family\s*:\s*([^;,}]+)", RegexOptions.IgnoreCase)
                    Return If(maFamily.Success, maFamily.Groups(1).Value.Trim.Trim(""""c, "'"c), "")
                Case "fontsize"
                    Dim intSize As Integer
                    If Integer.TryParse(NearestAttribute(hnNode, "font", "size"), intSize) AndAlso intSize >= 1 AndAlso intSize <= 7 Then Return intSize
                    Return 3
                Case "forecolor"
                    Return NearestAttribute(hnNode, "font", "color")
                Case Else
                    Return Nothing
            End Select
        End Function

        ' ---------------- commands ----------------

        Private Function StartTagText(hnNode As HtmlNode) As String
            Return m_strBody.Substring(hnNode.TagStart, hnNode.TagEnd - hnNode.TagStart)
        End Function

        Private Function EndTagText(hnNode As HtmlNode) As String
            If hnNode.CloseEnd > hnNode.CloseStart Then Return m_strBody.Substring(hnNode.CloseStart, hnNode.CloseEnd - hnNode.CloseStart)
            Return "</" & hnNode.Name & ">"
        End Function

        Private Function NearestAttribute(hnNode As HtmlNode, strTag As String, strAttribute As String) As String
            Do While hnNode IsNot Nothing AndAlso hnNode.Parent IsNot Nothing
                If hnNode.Name = strTag Then
                    Dim strValue As String = HtmlTree.GetAttribute(StartTagText(hnNode), strAttribute)
                    If strValue IsNot Nothing Then Return strValue
                End If
                hnNode = hnNode.Parent
            Loop
            Return Nothing
        End Function

        ''' <summary>True when the selection is exactly the content (or the whole) of the element.</summary>
        Private Function SelectionIsContentOf(hnNode As HtmlNode) As Boolean
            Dim intStart As Integer = SelectionStart
            Dim intEnd As Integer = intStart + SelectionLength
            Return (intStart = hnNode.TagEnd AndAlso intEnd = hnNode.CloseStart) OrElse (intStart = hnNode.TagStart AndAlso intEnd = hnNode.CloseEnd)
        End Function

        ''' <summary>Puts the selection in an element, and selects its content.</summary>
        Private Function Wrap(strStartTag As String, strEndTag As String) As Boolean
            Dim intStart As Integer = SelectionStart
            Dim intLength As Integer = SelectionLength
            Dim strSelected As String = m_strBody.Substring(intStart, intLength)
            Splice(intStart, intLength, strStartTag & strSelected & strEndTag)
            SetSelection(intStart + strStartTag.Length, intLength)
            Return True
        End Function

        ''' <summary>Takes off an element's tags, selecting what was its content.</summary>
        Private Function Unwrap(hnNode As HtmlNode) As Boolean
            Dim strContent As String = m_strBody.Substring(hnNode.TagEnd, hnNode.CloseStart - hnNode.TagEnd)
            Splice(hnNode.TagStart, hnNode.CloseEnd - hnNode.TagStart, strContent)
            SetSelection(hnNode.TagStart, strContent.Length)
            Return True
        End Function

        Private Function ToggleInline(strTag As String, ParamArray astrNames As String()) As Boolean
            If SelectionLength = 0 Then Return False
            Dim hnInner As HtmlNode = SelectionNode()
            If Array.IndexOf(astrNames, hnInner.Name) >= 0 AndAlso hnInner.Parent IsNot Nothing Then
                If SelectionIsContentOf(hnInner) Then Return Unwrap(hnInner)
                ' Part of the element's content: the element is split around the selection.
                Dim intStart As Integer = SelectionStart
                Dim intLength As Integer = SelectionLength
                Dim strStart As String = StartTagText(hnInner)
                Dim strEnd As String = EndTagText(hnInner)
                Dim strBefore As String = m_strBody.Substring(hnInner.TagEnd, intStart - hnInner.TagEnd)
                Dim strAfter As String = m_strBody.Substring(intStart + intLength, hnInner.CloseStart - intStart - intLength)
                Dim strLeft As String = If(strBefore.Length > 0, strStart & strBefore & strEnd, "")
                Splice(hnInner.TagStart, hnInner.CloseEnd - hnInner.TagStart, strLeft & m_strBody.Substring(intStart, intLength) & If(strAfter.Length > 0, strStart & strAfter & strEnd, ""))
                SetSelection(hnInner.TagStart + strLeft.Length, intLength)
                Return True
            End If
            Dim hnWhole As HtmlNode = Tree.StartingAt(SelectionStart)
            If hnWhole IsNot Nothing AndAlso Array.IndexOf(astrNames, hnWhole.Name) >= 0 AndAlso SelectionIsContentOf(hnWhole) Then Return Unwrap(hnWhole)
            Return Wrap("<" & strTag & ">", "</" & strTag & ">")
        End Function

        Private Function SetFontAttribute(strAttribute As String, strValue As String) As Boolean
            If String.IsNullOrEmpty(strValue) OrElse SelectionLength = 0 Then Return False
            Dim hnInner As HtmlNode = SelectionNode()
            If hnInner.Name <> "font" OrElse Not SelectionIsContentOf(hnInner) Then
                Dim hnWhole As HtmlNode = Tree.StartingAt(SelectionStart)
                hnInner = If(hnWhole IsNot Nothing AndAlso hnWhole.Name = "font" AndAlso SelectionIsContentOf(hnWhole), hnWhole, Nothing)
            End If
            If hnInner IsNot Nothing Then
                Dim strNewTag As String = HtmlTree.SetAttribute(StartTagText(hnInner), strAttribute, strValue)
                Splice(hnInner.TagStart, hnInner.TagEnd - hnInner.TagStart, strNewTag)
                SetSelection(hnInner.TagStart + strNewTag.Length, hnInner.CloseStart - hnInner.TagEnd)
                Return True
            End If
            Return Wrap(HtmlTree.SetAttribute("<font>", strAttribute, strValue), "</font>")
        End Function

        Private Function CreateLink(strUrl As String) As Boolean
            If String.IsNullOrEmpty(strUrl) Then Return False
            Dim hnLink As HtmlNode = SelectionNode().Ancestor("a")
            If hnLink IsNot Nothing AndAlso hnLink.Parent IsNot Nothing Then
                Dim strNewTag As String = HtmlTree.SetAttribute(StartTagText(hnLink), "href", strUrl)
                Splice(hnLink.TagStart, hnLink.TagEnd - hnLink.TagStart, strNewTag)
                Return True
            End If
            Dim strTag As String = HtmlTree.SetAttribute("<a>", "href", strUrl)
            If SelectionLength = 0 Then
                Dim intStart As Integer = SelectionStart
                Dim strText As String = Net.WebUtility.HtmlEncode(strUrl)
                Splice(intStart, 0, strTag & strText & "</a>")
                SetSelection(intStart + strTag.Length, strText.Length)
                Return True
            End If
            Return Wrap(strTag, "</a>")
        End Function

        ''' <summary>Puts an image in the selection's place; with showUI the picture's source is asked for.</summary>
        Private Function InsertImage(strSource As String, blnShowUI As Boolean) As Boolean
            If blnShowUI Then strSource = Microsoft.VisualBasic.Interaction.InputBox("Picture source (a file path or an address):", "Picture", If(strSource, ""))
            If String.IsNullOrEmpty(strSource) Then Return False
            Dim intStart As Integer = SelectionStart
            Dim strTag As String = HtmlTree.SetAttribute("<img>", "src", strSource)
            Splice(intStart, SelectionLength, strTag)
            SetSelection(intStart, strTag.Length)
            Return True
        End Function

        ''' <summary>Makes list items of the selection, one per line (lines end at &lt;br&gt;).</summary>
        Private Function InsertList(strListTag As String) As Boolean
            Dim intStart As Integer = SelectionStart
            Dim strSelected As String = m_strBody.Substring(intStart, SelectionLength)
            Dim astrLines As String() = Regex.Split(strSelected, "<br\s*/?>\s*", RegexOptions.IgnoreCase)
            Dim sbList As New Text.StringBuilder("<" & strListTag & ">")
            For Each strLine In astrLines
                If strLine.Trim.Length > 0 OrElse astrLines.Length = 1 Then sbList.Append("<li>" & strLine & "</li>")
            Next
            sbList.Append("</" & strListTag & ">")
            Splice(intStart, strSelected.Length, sbList.ToString)
            ' The first item's content is selected (the caret goes in the item for an empty selection).
            SetSelection(intStart + strListTag.Length + 6, If(astrLines.Length = 1, strSelected.Length, 0))
            Return True
        End Function

        Private Shared ReadOnly s_astrBlocks As String() = {"p", "div", "h1", "h2", "h3", "h4", "h5", "h6", "li", "td", "th", "blockquote"}

        Private Function BlockAlign(hnNode As HtmlNode) As String
            Dim hnBlock As HtmlNode = hnNode.Ancestor(s_astrBlocks)
            If hnBlock Is Nothing Then Return "left"
            Dim strTag As String = StartTagText(hnBlock)
            Dim strAlign As String = HtmlTree.GetAttribute(strTag, "align")
            If String.IsNullOrEmpty(strAlign) Then
                Dim maStyle As Match = Regex.Match(If(HtmlTree.GetAttribute(strTag, "style"), ""), "text-align\s*:\s*([a-z]+)", RegexOptions.IgnoreCase)
                strAlign = If(maStyle.Success, maStyle.Groups(1).Value, "left")
            End If
            Return strAlign.ToLowerInvariant
        End Function

        Private Function SetAlign(strAlign As String) As Boolean
            Dim hnBlock As HtmlNode = SelectionNode().Ancestor(s_astrBlocks)
            If hnBlock IsNot Nothing AndAlso hnBlock.Parent IsNot Nothing Then
                Splice(hnBlock.TagStart, hnBlock.TagEnd - hnBlock.TagStart, HtmlTree.SetAttribute(StartTagText(hnBlock), "align", strAlign))
                Return True
            End If
            Dim strStartTag As String = "<p align=""" & strAlign & """>"
            If SelectionLength > 0 Then Return Wrap(strStartTag, "</p>")
            ' A caret outside any block: the run of text around it, between block tags or line breaks, becomes a paragraph.
            Dim intCaret As Integer = SelectionStart
            Dim intRunStart As Integer = 0
            Dim intRunEnd As Integer = m_strBody.Length
            For Each maBoundary As Match In Regex.Matches(m_strBody, "<(?:/?(?:p|div|h[1-6]|ul|ol|li|table|tr|td|th|blockquote)\b[^>]*|br\s*/?|hr\b[^>]*)>", RegexOptions.IgnoreCase)
                If maBoundary.Index + maBoundary.Length <= intCaret Then intRunStart = maBoundary.Index + maBoundary.Length
                If maBoundary.Index >= intCaret Then
                    intRunEnd = maBoundary.Index
                    Exit For
                End If
            Next
            Dim strRun As String = m_strBody.Substring(intRunStart, intRunEnd - intRunStart)
            If strRun.Trim.Length = 0 Then Return False
            Splice(intRunStart, strRun.Length, strStartTag & strRun & "</p>")
            SetSelection(intCaret + strStartTag.Length, 0)
            Return True
        End Function

    End Class

    ''' <summary>The document's selection at the moment it was asked for.</summary>
    Friend NotInheritable Class HTMLSelectionObjectClass
        Implements IHTMLSelectionObject

        Private ReadOnly m_hdDocument As HTMLDocumentClass

        Public Sub New(hdDocument As HTMLDocumentClass)
            m_hdDocument = hdDocument
        End Sub

        Public ReadOnly Property type As String Implements IHTMLSelectionObject.type
            Get
                If m_hdDocument.ControlSelection() IsNot Nothing Then Return "Control"
                If m_hdDocument.SelectionLength = 0 Then Return "None"
                Return "Text"
            End Get
        End Property

        ''' <summary>An IHTMLControlRange for a Control selection, else an IHTMLTxtRange.</summary>
        Public Function createRange() As Object Implements IHTMLSelectionObject.createRange
            Dim hnControl As HtmlNode = m_hdDocument.ControlSelection()
            If hnControl IsNot Nothing Then Return New HTMLControlRangeClass(HTMLElementNode.Create(m_hdDocument, hnControl))
            Return New HTMLTxtRangeClass(m_hdDocument, m_hdDocument.SelectionStart, m_hdDocument.SelectionLength)
        End Function

    End Class

    ''' <summary>A range of the body's HTML text.</summary>
    Friend NotInheritable Class HTMLTxtRangeClass
        Implements IHTMLTxtRange

        Private ReadOnly m_hdDocument As HTMLDocumentClass
        Private m_intStart As Integer
        Private m_intLength As Integer

        Public Sub New(hdDocument As HTMLDocumentClass, intStart As Integer, intLength As Integer)
            m_hdDocument = hdDocument
            m_intStart = intStart
            m_intLength = intLength
        End Sub

        Private Sub Clamp()
            Dim intBodyLength As Integer = m_hdDocument.BodyHtml.Length
            m_intStart = Math.Max(0, Math.Min(m_intStart, intBodyLength))
            m_intLength = Math.Max(0, Math.Min(m_intLength, intBodyLength - m_intStart))
        End Sub

        Public ReadOnly Property htmlText As String Implements IHTMLTxtRange.htmlText
            Get
                Clamp()
                Return m_hdDocument.BodyHtml.Substring(m_intStart, m_intLength)
            End Get
        End Property

        ''' <summary>Replaces the range's text with the HTML; the range ends up empty, after the pasted HTML.</summary>
        Public Sub pasteHTML(html As String) Implements IHTMLTxtRange.pasteHTML
            Clamp()
            Dim strHtml As String = If(html, "")
            m_hdDocument.Splice(m_intStart, m_intLength, strHtml)
            m_intStart += strHtml.Length
            m_intLength = 0
        End Sub

        Public Sub collapse(Optional Start As Boolean = True) Implements IHTMLTxtRange.collapse
            If Not Start Then m_intStart += m_intLength
            m_intLength = 0
        End Sub

        ''' <summary>Makes this range the document's selection.</summary>
        Public Sub [select]() Implements IHTMLTxtRange.select
            Clamp()
            m_hdDocument.SetSelection(m_intStart, m_intLength)
        End Sub

        Public Function parentElement() As IHTMLElement Implements IHTMLTxtRange.parentElement
            Clamp()
            Return HTMLElementNode.Create(m_hdDocument, m_hdDocument.Tree.Containing(m_intStart, m_intStart + m_intLength))
        End Function

    End Class

    ''' <summary>A selection of one whole element.</summary>
    Friend NotInheritable Class HTMLControlRangeClass
        Implements IHTMLControlRange

        Private ReadOnly m_heElement As IHTMLElement

        Public Sub New(heElement As IHTMLElement)
            m_heElement = heElement
        End Sub

        Public Function item(index As Integer) As IHTMLElement Implements IHTMLControlRange.item
            If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
            Return m_heElement
        End Function

        Public ReadOnly Property length As Integer Implements IHTMLControlRange.length
            Get
                Return 1
            End Get
        End Property

    End Class

End Namespace
