Option Explicit On
Option Strict On
Option Infer Off

Imports System.Xml

Module modXml

    ''' <summary>
    ''' Appends directly to the document, so this creates the root. An XmlDocument holds only one
    ''' document element, so a second call on the same document throws.
    ''' </summary>
    Public Function AddElement(ByVal xdDocument As XmlDocument, ByVal strName As String) As XmlElement

        Dim xeElement As XmlElement

        'create our element 
        'we must use the CreateElement method because it handles inserting the element into the document
        xeElement = xdDocument.CreateElement(strName)

        'append the child node to the parent node
        xdDocument.AppendChild(xeElement)

        Return xeElement

    End Function

    ''' <summary>
    ''' Adds an Element, adds to DOM as Last XML Element
    ''' </summary>
    ''' <param name="xeElement">Parent XML Element</param>
    ''' <param name="strName">Name of the Element</param>
    ''' <returns>XmlElement just added or appended</returns>
    Public Function AddElement(ByVal xeElement As XmlElement, ByVal strName As String) As XmlElement

        ' The child is created through the parent's OwnerDocument because AppendChild rejects
        ' nodes that belong to a different document.
        Dim xeAdded As XmlElement

        'create our element 
        'we must use the CreateElement method because it handles inserting the element into the document
        xeAdded = xeElement.OwnerDocument.CreateElement(strName)

        'append the child node to the parent node
        xeElement.AppendChild(xeAdded)

        Return xeAdded

    End Function

    ''' <summary>
    ''' The value goes in as a text node, so characters such as &lt; and &amp; are escaped when
    ''' written out rather than read as markup.
    ''' </summary>
    Public Function AddTextElement(ByVal xeElement As XmlElement, ByVal strName As String, ByVal strValue As String) As XmlElement

        Dim xeText As XmlText
        Dim xeAdded As XmlElement

        'create our element 
        'we must use the CreateElement method because it handles inserting the element into the document
        xeAdded = xeElement.OwnerDocument.CreateElement(strName)

        'append the child node to the parent node
        xeElement.AppendChild(xeAdded)

        'create the text value
        xeText = xeElement.OwnerDocument.CreateTextNode(strValue)

        'append the node containing the text value to our new element
        xeAdded.AppendChild(xeText)

        Return xeAdded

    End Function

    ''' <summary>
    ''' XmlAttributeCollection.Append removes any existing attribute with the same name, so calling
    ''' this again replaces the value instead of adding a duplicate.
    ''' </summary>
    Public Sub AddAttribute(ByVal xeElement As XmlElement, ByVal strName As String, ByVal strValue As String)

        Dim xaAttribute As XmlAttribute

        'create the Attribute 
        'we must use the CreateAttribute method to create a type XmlAttribute
        xaAttribute = xeElement.OwnerDocument.CreateAttribute(strName)
        xaAttribute.Value = strValue

        'add the attribute to the element
        xeElement.Attributes.Append(xaAttribute)

    End Sub

End Module
