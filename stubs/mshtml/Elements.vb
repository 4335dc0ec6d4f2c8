' Stand-in for the browser's HTML editing engine (mshtml): elements of an HTMLDocumentClass's body (generic
' elements, tables, rows, cells, and their collections), written from the program's caller TextEditorControl.
' An element is found again by its path of child indices in the parsed body text each time it is used, so it
' stays valid while edits elsewhere move its text; reading and changing it reads and changes the HTML text.
Imports System.Text.RegularExpressions

Namespace mshtml

    Friend Class HTMLElementNode
        Implements IHTMLElement, IHTMLElement2, IHTMLDOMNode

        Protected ReadOnly m_hdDocument As HTMLDocumentClass
        Private ReadOnly m_aintPath As Integer()

        Protected Sub New(hdDocument As HTMLDocumentClass, hnNode As HtmlNode)
            m_hdDocument = hdDocument
            m_aintPath = hnNode.Path
        End Sub

        ''' <summary>The element object for a node: table, row and cell elements get their own interfaces.</summary>
        Public Shared Function Create(hdDocument As HTMLDocumentClass, hnNode As HtmlNode) As HTMLElementNode
            If hnNode Is Nothing Then Return Nothing
            Select Case hnNode.Name
                Case "table" : Return New HTMLTableElement(hdDocument, hnNode)
                Case "tr" : Return New HTMLTableRowElement(hdDocument, hnNode)
                Case "td", "th" : Return New HTMLTableCellElement(hdDocument, hnNode)
                Case Else : Return New HTMLElementNode(hdDocument, hnNode)
            End Select
        End Function

        ''' <summary>This element's node in the current parse of the body.</summary>
        Protected Function Node() As HtmlNode
            Dim hnNode As HtmlNode = m_hdDocument.Tree.Resolve(m_aintPath)
            If hnNode Is Nothing Then Throw New InvalidOperationException("The element is no longer in the document.")
            Return hnNode
        End Function

        Protected ReadOnly Property IsBody As Boolean
            Get
                Return m_aintPath.Length = 0
            End Get
        End Property

        Protected Function StartTag() As String
            Dim hnNode As HtmlNode = Node()
            Return m_hdDocument.BodyHtml.Substring(hnNode.TagStart, hnNode.TagEnd - hnNode.TagStart)
        End Function

        Public ReadOnly Property tagName As String Implements IHTMLElement.tagName
            Get
                Return Node.Name.ToUpperInvariant
            End Get
        End Property

        Public ReadOnly Property parentElement As IHTMLElement Implements IHTMLElement.parentElement
            Get
                Return Create(m_hdDocument, Node.Parent)
            End Get
        End Property

        Public Function getAttribute(strAttributeName As String, Optional lFlags As Integer = 0) As Object Implements IHTMLElement.getAttribute
            If IsBody Then Return Nothing
            Return HtmlTree.GetAttribute(StartTag, strAttributeName)
        End Function

        Public Sub setAttribute(strAttributeName As String, AttributeValue As Object, Optional lFlags As Integer = 1) Implements IHTMLElement.setAttribute
            If IsBody Then Return
            Dim hnNode As HtmlNode = Node()
            m_hdDocument.Splice(hnNode.TagStart, hnNode.TagEnd - hnNode.TagStart, HtmlTree.SetAttribute(StartTag, strAttributeName, Convert.ToString(AttributeValue)))
        End Sub

        Public Property innerHTML As String Implements IHTMLElement.innerHTML
            Get
                Dim hnNode As HtmlNode = Node()
                Return m_hdDocument.BodyHtml.Substring(hnNode.TagEnd, hnNode.CloseStart - hnNode.TagEnd)
            End Get
            Set(value As String)
                If IsBody Then
                    m_hdDocument.SetBody(value)
                Else
                    Dim hnNode As HtmlNode = Node()
                    m_hdDocument.Splice(hnNode.TagEnd, hnNode.CloseStart - hnNode.TagEnd, If(value, ""))
                End If
            End Set
        End Property

        ''' <summary>The content as text: tags dropped, line breaks and block ends as new lines, entities decoded.</summary>
        Public Property innerText As String Implements IHTMLElement.innerText
            Get
                Return HtmlToText(innerHTML)
            End Get
            Set(value As String)
                innerHTML = Net.WebUtility.HtmlEncode(If(value, "")).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>")
            End Set
        End Property

        Private Shared Function HtmlToText(strHtml As String) As String
            Const NEW_LINE As Char = ChrW(1)
            Dim strText As String = Regex.Replace(strHtml, "<(script|style)\b.*?</\1\s*>|<!--.*?-->", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            strText = Regex.Replace(strText, "<br\s*/?>|</(p|div|li|tr|h[1-6]|table|ul|ol|blockquote)\s*>", NEW_LINE, RegexOptions.IgnoreCase)
            strText = Regex.Replace(strText, "<[^>]*>", "")
            strText = Regex.Replace(strText, "\s+", " ")
            strText = Net.WebUtility.HtmlDecode(strText)
            Dim astrLines As String() = strText.Split(NEW_LINE)
            For intIndex As Integer = 0 To astrLines.Length - 1
                astrLines(intIndex) = astrLines(intIndex).Trim(" "c)
            Next
            Return String.Join(vbCrLf, astrLines).TrimEnd(ChrW(13), ChrW(10))
        End Function

        ''' <summary>Puts the keyboard focus in the document's edit box, with the caret at this element's content.</summary>
        Public Sub focus() Implements IHTMLElement2.focus
            If Not IsBody Then m_hdDocument.SetSelection(Node.TagEnd, 0)
            m_hdDocument.FocusBox()
        End Sub

        ''' <summary>The next element in the same parent (Nothing after the last).</summary>
        Public ReadOnly Property nextSibling As IHTMLDOMNode Implements IHTMLDOMNode.nextSibling
            Get
                Dim hnNode As HtmlNode = Node()
                If hnNode.Parent Is Nothing Then Return Nothing
                Dim intIndex As Integer = hnNode.Parent.Children.IndexOf(hnNode) + 1
                If intIndex >= hnNode.Parent.Children.Count Then Return Nothing
                Return Create(m_hdDocument, hnNode.Parent.Children(intIndex))
            End Get
        End Property

        ''' <summary>Inserts text at a position of the body and gives the element that starts there.</summary>
        Protected Function InsertElement(intPosition As Integer, strHtml As String) As Object
            m_hdDocument.Splice(intPosition, 0, strHtml)
            Return Create(m_hdDocument, m_hdDocument.Tree.StartingAt(intPosition))
        End Function

        Protected Shared Function RowsOf(hnTable As HtmlNode) As List(Of HtmlNode)
            Dim lstRows As New List(Of HtmlNode)
            For Each hnChild In hnTable.Children
                If hnChild.Name = "tr" Then
                    lstRows.Add(hnChild)
                ElseIf hnChild.Name = "thead" OrElse hnChild.Name = "tbody" OrElse hnChild.Name = "tfoot" Then
                    lstRows.AddRange(hnChild.Children.Where(Function(hnRow) hnRow.Name = "tr"))
                End If
            Next
            Return lstRows
        End Function

        Protected Shared Function CellsOf(hnRow As HtmlNode) As List(Of HtmlNode)
            Return hnRow.Children.Where(Function(hnCell) hnCell.Name = "td" OrElse hnCell.Name = "th").ToList
        End Function

        Protected Function Collection(lstNodes As List(Of HtmlNode)) As IHTMLElementCollection
            Return New HTMLElementCollectionClass(lstNodes.Select(Function(hnNode) DirectCast(Create(m_hdDocument, hnNode), IHTMLElement)).ToList)
        End Function

        ''' <summary>Where a new row or cell goes: before item intIndex, or after the last (-1), or at the end of
        ''' the parent's content when it has none.</summary>
        Protected Shared Function InsertPosition(lstItems As List(Of HtmlNode), intIndex As Integer, hnParent As HtmlNode) As Integer
            If intIndex < -1 OrElse intIndex > lstItems.Count Then Throw New ArgumentOutOfRangeException(NameOf(intIndex))
            If intIndex >= 0 AndAlso intIndex < lstItems.Count Then Return lstItems(intIndex).TagStart
            If lstItems.Count > 0 Then Return lstItems(lstItems.Count - 1).CloseEnd
            Return hnParent.CloseStart
        End Function

    End Class

    Friend NotInheritable Class HTMLTableElement
        Inherits HTMLElementNode
        Implements HTMLTable

        Public Sub New(hdDocument As HTMLDocumentClass, hnNode As HtmlNode)
            MyBase.New(hdDocument, hnNode)
        End Sub

        Public ReadOnly Property rows As IHTMLElementCollection Implements HTMLTable.rows
            Get
                Return Collection(RowsOf(Node))
            End Get
        End Property

        ''' <summary>Adds an empty row before row intIndex (-1: after the last) and gives it.</summary>
        Public Function insertRow(Optional index As Integer = -1) As Object Implements HTMLTable.insertRow
            Dim hnTable As HtmlNode = Node()
            Dim lstRows As List(Of HtmlNode) = RowsOf(hnTable)
            Dim hnParent As HtmlNode = If(lstRows.Count > 0, lstRows(0).Parent, hnTable)
            Return InsertElement(InsertPosition(lstRows, index, hnParent), "<tr></tr>")
        End Function

        ''' <summary>The border attribute's text ("" when the table has none).</summary>
        Public Property border As Object Implements HTMLTable.border
            Get
                Return If(CStr(getAttribute("border")), "")
            End Get
            Set(value As Object)
                setAttribute("border", value)
            End Set
        End Property

    End Class

    Friend NotInheritable Class HTMLTableRowElement
        Inherits HTMLElementNode
        Implements HTMLTableRow

        Public Sub New(hdDocument As HTMLDocumentClass, hnNode As HtmlNode)
            MyBase.New(hdDocument, hnNode)
        End Sub

        Public ReadOnly Property cells As IHTMLElementCollection Implements HTMLTableRow.cells
            Get
                Return Collection(CellsOf(Node))
            End Get
        End Property

        ''' <summary>Adds an empty cell before cell intIndex (-1: after the last) and gives it.</summary>
        Public Function insertCell(Optional index As Integer = -1) As Object Implements HTMLTableRow.insertCell
            Dim hnRow As HtmlNode = Node()
            Return InsertElement(InsertPosition(CellsOf(hnRow), index, hnRow), "<td></td>")
        End Function

        ''' <summary>The row's place among its table's rows.</summary>
        Public ReadOnly Property rowIndex As Integer Implements HTMLTableRow.rowIndex
            Get
                Dim hnRow As HtmlNode = Node()
                Dim hnTable As HtmlNode = hnRow.Parent.Ancestor("table")
                If hnTable Is Nothing Then Return -1
                Return RowsOf(hnTable).IndexOf(hnRow)
            End Get
        End Property

    End Class

    Friend NotInheritable Class HTMLTableCellElement
        Inherits HTMLElementNode
        Implements HTMLTableCell

        Public Sub New(hdDocument As HTMLDocumentClass, hnNode As HtmlNode)
            MyBase.New(hdDocument, hnNode)
        End Sub

        Public ReadOnly Property colSpan As Integer Implements HTMLTableCell.colSpan
            Get
                Dim intSpan As Integer
                If Integer.TryParse(CStr(getAttribute("colspan")), intSpan) AndAlso intSpan >= 1 Then Return intSpan
                Return 1
            End Get
        End Property

        ''' <summary>The cell's place among its row's cells.</summary>
        Public ReadOnly Property cellIndex As Integer Implements HTMLTableCell.cellIndex
            Get
                Dim hnCell As HtmlNode = Node()
                If hnCell.Parent Is Nothing OrElse hnCell.Parent.Name <> "tr" Then Return -1
                Return CellsOf(hnCell.Parent).IndexOf(hnCell)
            End Get
        End Property

    End Class

    ''' <summary>A list of elements taken when it was asked for.</summary>
    Friend NotInheritable Class HTMLElementCollectionClass
        Implements IHTMLElementCollection

        Private ReadOnly m_lstElements As List(Of IHTMLElement)

        Public Sub New(lstElements As List(Of IHTMLElement))
            m_lstElements = lstElements
        End Sub

        Public ReadOnly Property length As Integer Implements IHTMLElementCollection.length
            Get
                Return m_lstElements.Count
            End Get
        End Property

        ''' <summary>The element at index (or, with a name and no index, the first whose id or name is it).</summary>
        Public Function item(Optional name As Object = Nothing, Optional index As Object = Nothing) As Object Implements IHTMLElementCollection.item
            If index Is Nothing AndAlso TypeOf name Is Integer Then index = name : name = Nothing
            If index IsNot Nothing Then
                Dim intIndex As Integer = Convert.ToInt32(index)
                If intIndex < 0 OrElse intIndex >= m_lstElements.Count Then Return Nothing
                Return m_lstElements(intIndex)
            End If
            If name Is Nothing Then Return Nothing
            Dim strName As String = Convert.ToString(name)
            Return m_lstElements.FirstOrDefault(Function(heElement) String.Equals(CStr(heElement.getAttribute("id")), strName) OrElse String.Equals(CStr(heElement.getAttribute("name")), strName))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_lstElements.GetEnumerator
        End Function

    End Class

End Namespace
