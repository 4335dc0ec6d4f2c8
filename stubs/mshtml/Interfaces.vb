' Stand-in for the browser's HTML editing engine (mshtml): the document-model interfaces that the program's
' TextEditorControl calls, written from that caller. HTMLDocumentClass (Document.vb) implements them on
' the document's HTML text.
Namespace mshtml

    ''' <summary>An HTML document: its body, editing mode, selection, editing commands and write/close.</summary>
    Public Interface IHTMLDocument2
        ReadOnly Property body As IHTMLElement
        Property designMode As String
        ReadOnly Property selection As IHTMLSelectionObject
        Function execCommand(cmdID As String, Optional showUI As Boolean = False, Optional value As Object = Nothing) As Boolean
        Function queryCommandState(cmdID As String) As Boolean
        Function queryCommandValue(cmdID As String) As Object
        Function open(Optional url As String = "text/html", Optional name As Object = Nothing, Optional features As Object = Nothing, Optional replace As Object = Nothing) As Object
        Sub write(ParamArray psarray As Object())
        Sub close()
    End Interface

    ''' <summary>The document's selection: "None" (a caret), "Text" or "Control" (an image or table as a whole).</summary>
    Public Interface IHTMLSelectionObject
        ReadOnly Property type As String
        Function createRange() As Object
    End Interface

    ''' <summary>A range of the document's HTML text.</summary>
    Public Interface IHTMLTxtRange
        ReadOnly Property htmlText As String
        Sub pasteHTML(html As String)
        Sub collapse(Optional Start As Boolean = True)
        Sub [select]()
        Function parentElement() As IHTMLElement
    End Interface

    ''' <summary>A selection of whole elements (images, tables).</summary>
    Public Interface IHTMLControlRange
        Function item(index As Integer) As IHTMLElement
        ReadOnly Property length As Integer
    End Interface

    Public Interface IHTMLElement
        ReadOnly Property tagName As String
        ReadOnly Property parentElement As IHTMLElement
        Function getAttribute(strAttributeName As String, Optional lFlags As Integer = 0) As Object
        Sub setAttribute(strAttributeName As String, AttributeValue As Object, Optional lFlags As Integer = 1)
        Property innerHTML As String
        Property innerText As String
    End Interface

    Public Interface IHTMLElement2
        Sub focus()
    End Interface

    Public Interface IHTMLDOMNode
        ReadOnly Property nextSibling As IHTMLDOMNode
    End Interface

    Public Interface IHTMLElementCollection
        Inherits IEnumerable
        ReadOnly Property length As Integer
        Function item(Optional name As Object = Nothing, Optional index As Object = Nothing) As Object
    End Interface

    Public Interface HTMLTable
        Inherits IHTMLElement, IHTMLDOMNode
        ReadOnly Property rows As IHTMLElementCollection
        Function insertRow(Optional index As Integer = -1) As Object
        Property border As Object
    End Interface

    Public Interface HTMLTableRow
        Inherits IHTMLElement, IHTMLDOMNode
        ReadOnly Property cells As IHTMLElementCollection
        Function insertCell(Optional index As Integer = -1) As Object
        ReadOnly Property rowIndex As Integer
    End Interface

    Public Interface HTMLTableCell
        Inherits IHTMLElement, IHTMLDOMNode
        ReadOnly Property colSpan As Integer
        ReadOnly Property cellIndex As Integer
    End Interface

End Namespace
