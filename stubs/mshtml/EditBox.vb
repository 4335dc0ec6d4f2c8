' Stand-in for the browser's HTML editing engine (mshtml): HTMLEditBox, the view in which an HTMLDocumentClass
' created with a host control is shown and edited (in place of the browser's editing window), written for the
' program's TextEditorControl. It shows the body's HTML source; what is typed or pasted goes into that HTML as
' written, except that Enter starts a new line with a <br> (Shift+Enter: a new line in the source only). Its
' selection is the document's selection, so the toolbar's commands act on what is selected here.
Imports System.Windows.Forms

Namespace mshtml

    Public Class HTMLEditBox
        Inherits TextBox

        Private ReadOnly m_hdDocument As HTMLDocumentClass
        Private m_blnShowing As Boolean

        Friend Sub New(hdDocument As HTMLDocumentClass)
            m_hdDocument = hdDocument
            Multiline = True
            AcceptsReturn = True
            AcceptsTab = True
            WordWrap = True
            ScrollBars = ScrollBars.Vertical
            HideSelection = False
            Name = "HTMLEditBox"
        End Sub

        ''' <summary>The document this box shows.</summary>
        Public ReadOnly Property Document As HTMLDocumentClass
            Get
                Return m_hdDocument
            End Get
        End Property

        ''' <summary>Shows the document's text (not taken back as a user's edit).</summary>
        Friend Sub ShowText(strText As String)
            m_blnShowing = True
            Try
                Text = strText
            Finally
                m_blnShowing = False
            End Try
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If Not m_blnShowing Then m_hdDocument.TakeTextFromBox()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Enter AndAlso Not e.Shift AndAlso Not e.Control AndAlso Not e.Alt AndAlso Not [ReadOnly] Then
                SelectedText = "<br>" & Environment.NewLine
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

    End Class

End Namespace
