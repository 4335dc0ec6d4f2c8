' Stand-in for the browser's HTML editing engine (mshtml): the parse of a body's HTML text into elements,
' each with the offsets of its start tag, its content and its end tag in that text. Used by Document.vb and
' Elements.vb; written for the program's TextEditorControl.
Imports System.Text.RegularExpressions

Namespace mshtml

    ''' <summary>One element of the parsed body text (the root node is the body itself).</summary>
    Friend NotInheritable Class HtmlNode
        Public ReadOnly Name As String
        Public ReadOnly TagStart As Integer
        Public ReadOnly TagEnd As Integer
        Public CloseStart As Integer
        Public CloseEnd As Integer
        Public Parent As HtmlNode
        Public ReadOnly Children As New List(Of HtmlNode)

        Public Sub New(strName As String, intTagStart As Integer, intTagEnd As Integer)
            Name = strName
            TagStart = intTagStart
            TagEnd = intTagEnd
        End Sub

        Public ReadOnly Property IsVoid As Boolean
            Get
                Return CloseEnd = TagEnd AndAlso CloseStart = TagEnd AndAlso Parent IsNot Nothing AndAlso HtmlTree.IsVoidName(Name)
            End Get
        End Property

        ''' <summary>The child indices from the body down to this node.</summary>
        Public Function Path() As Integer()
            Dim lstPath As New List(Of Integer)
            Dim hnNode As HtmlNode = Me
            Do While hnNode.Parent IsNot Nothing
                lstPath.Insert(0, hnNode.Parent.Children.IndexOf(hnNode))
                hnNode = hnNode.Parent
            Loop
            Return lstPath.ToArray
        End Function

        Public Function Ancestor(ParamArray astrNames As String()) As HtmlNode
            Dim hnNode As HtmlNode = Me
            Do While hnNode IsNot Nothing
                If Array.IndexOf(astrNames, hnNode.Name) >= 0 Then Return hnNode
                hnNode = hnNode.Parent
            Loop
            Return Nothing
        End Function
    End Class

    ''' <summary>Parses body HTML: tags, end tags (matched to the nearest open element of that name), void
    ''' elements, and the end tags HTML lets a writer leave out (td, th, tr, li, p).</summary>
    Friend NotInheritable Class HtmlTree

        Private Shared ReadOnly s_rxToken As New Regex("<!--.*?-->|<(/?)([A-Za-z][A-Za-z0-9]*)((?:[^>""']|""[^""]*""|'[^']*')*)>", RegexOptions.Singleline)
        Private Shared ReadOnly s_astrVoid As String() = {"br", "img", "hr", "input", "meta", "link", "area", "base", "col", "param", "wbr", "embed", "source", "track"}

        Public ReadOnly Root As HtmlNode

        Private Sub New(hnRoot As HtmlNode)
            Root = hnRoot
        End Sub

        Public Shared Function IsVoidName(strName As String) As Boolean
            Return Array.IndexOf(s_astrVoid, strName) >= 0
        End Function

        Public Shared Function Parse(strHtml As String) As HtmlTree
            Dim hnRoot As New HtmlNode("body", 0, 0) With {.CloseStart = strHtml.Length, .CloseEnd = strHtml.Length}
            Dim lstOpen As New List(Of HtmlNode) From {hnRoot}
            For Each maToken As Match In s_rxToken.Matches(strHtml)
                If Not maToken.Groups(2).Success Then Continue For
                Dim strName As String = maToken.Groups(2).Value.ToLowerInvariant
                If strName = "body" OrElse strName = "html" OrElse strName = "head" Then Continue For
                If maToken.Groups(1).Value = "/" Then
                    For intIndex As Integer = lstOpen.Count - 1 To 1 Step -1
                        If lstOpen(intIndex).Name = strName Then
                            CloseFrom(lstOpen, intIndex + 1, maToken.Index)
                            lstOpen(intIndex).CloseStart = maToken.Index
                            lstOpen(intIndex).CloseEnd = maToken.Index + maToken.Length
                            lstOpen.RemoveAt(intIndex)
                            Exit For
                        End If
                    Next
                Else
                    Select Case strName
                        Case "tr" : CloseWhile(lstOpen, maToken.Index, "td", "th", "tr")
                        Case "td", "th" : CloseWhile(lstOpen, maToken.Index, "td", "th")
                        Case "li" : CloseWhile(lstOpen, maToken.Index, "li")
                        Case "p" : CloseWhile(lstOpen, maToken.Index, "p")
                    End Select
                    Dim hnParent As HtmlNode = lstOpen(lstOpen.Count - 1)
                    Dim hnNode As New HtmlNode(strName, maToken.Index, maToken.Index + maToken.Length) With {.Parent = hnParent}
                    hnParent.Children.Add(hnNode)
                    If IsVoidName(strName) OrElse maToken.Groups(3).Value.TrimEnd.EndsWith("/") Then
                        hnNode.CloseStart = hnNode.TagEnd
                        hnNode.CloseEnd = hnNode.TagEnd
                    Else
                        lstOpen.Add(hnNode)
                    End If
                End If
            Next
            CloseFrom(lstOpen, 1, strHtml.Length)
            Return New HtmlTree(hnRoot)
        End Function

        Private Shared Sub CloseWhile(lstOpen As List(Of HtmlNode), intAt As Integer, ParamArray astrNames As String())
            Do While lstOpen.Count > 1 AndAlso Array.IndexOf(astrNames, lstOpen(lstOpen.Count - 1).Name) >= 0
                CloseFrom(lstOpen, lstOpen.Count - 1, intAt)
            Loop
        End Sub

        ''' <summary>Ends the open elements from intFirst on at intAt (their end tags were left out).</summary>
        Private Shared Sub CloseFrom(lstOpen As List(Of HtmlNode), intFirst As Integer, intAt As Integer)
            For intIndex As Integer = lstOpen.Count - 1 To intFirst Step -1
                lstOpen(intIndex).CloseStart = intAt
                lstOpen(intIndex).CloseEnd = intAt
                lstOpen.RemoveAt(intIndex)
            Next
        End Sub

        ''' <summary>The node at a path of child indices, or Nothing when the text no longer has it.</summary>
        Public Function Resolve(aintPath As Integer()) As HtmlNode
            Dim hnNode As HtmlNode = Root
            For Each intIndex In aintPath
                If intIndex < 0 OrElse intIndex >= hnNode.Children.Count Then Return Nothing
                hnNode = hnNode.Children(intIndex)
            Next
            Return hnNode
        End Function

        ''' <summary>The innermost element whose content holds the whole of [intStart, intEnd].</summary>
        Public Function Containing(intStart As Integer, intEnd As Integer) As HtmlNode
            Dim hnNode As HtmlNode = Root
            Do
                Dim hnInner As HtmlNode = Nothing
                For Each hnChild In hnNode.Children
                    If Not hnChild.IsVoid AndAlso hnChild.TagEnd <= intStart AndAlso intEnd <= hnChild.CloseStart Then
                        hnInner = hnChild
                        Exit For
                    End If
                Next
                If hnInner Is Nothing Then Return hnNode
                hnNode = hnInner
            Loop
        End Function

        ''' <summary>The element whose start tag begins at intStart (Nothing if none).</summary>
        Public Function StartingAt(intStart As Integer) As HtmlNode
            Return Find(Root, Function(hnNode) hnNode.TagStart = intStart AndAlso hnNode.Parent IsNot Nothing)
        End Function

        Private Shared Function Find(hnNode As HtmlNode, fnTest As Func(Of HtmlNode, Boolean)) As HtmlNode
            If fnTest(hnNode) Then Return hnNode
            For Each hnChild In hnNode.Children
                Dim hnFound As HtmlNode = Find(hnChild, fnTest)
                If hnFound IsNot Nothing Then Return hnFound
            Next
            Return Nothing
        End Function

        ' --- attributes of a start tag ---

        Private Shared Function AttributeRegex(strName As String) As Regex
            Return New Regex("\s" & Regex.Escape(strName) & "(?:\s*=\s*(""[^""]*""|'[^']*'|[^\s>""']+))?(?=[\s/>])", RegexOptions.IgnoreCase)
        End Function

        ''' <summary>The decoded value of an attribute in a start tag; Nothing when absent, "" when bare.</summary>
        Public Shared Function GetAttribute(strTag As String, strName As String) As String
            Dim maAttribute As Match = AttributeRegex(strName).Match(strTag)
            If Not maAttribute.Success Then Return Nothing
            Dim strValue As String = maAttribute.Groups(1).Value
            If strValue.Length >= 2 AndAlso (strValue(0) = """"c OrElse strValue(0) = "'"c) Then strValue = strValue.Substring(1, strValue.Length - 2)
            Return Net.WebUtility.HtmlDecode(strValue)
        End Function

        ''' <summary>The start tag with the attribute set (replaced, or added before the closing bracket).</summary>
        Public Shared Function SetAttribute(strTag As String, strName As String, strValue As String) As String
            Dim strAttribute As String = " " & strName & "=""" & Net.WebUtility.HtmlEncode(strValue) & """"
            Dim maAttribute As Match = AttributeRegex(strName).Match(strTag)
            If maAttribute.Success Then
                Return strTag.Substring(0, maAttribute.Index) & strAttribute & strTag.Substring(maAttribute.Index + maAttribute.Length)
            End If
            Dim intEnd As Integer = If(strTag.EndsWith("/>"), strTag.Length - 2, strTag.Length - 1)
            Return strTag.Substring(0, intEnd).TrimEnd & strAttribute & strTag.Substring(intEnd)
        End Function

    End Class

End Namespace
