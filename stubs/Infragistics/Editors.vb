' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinEditors): text, check, option set,
' picture and track bar editors, written from the program's callers.
Namespace Infragistics.Win.UltraWinEditors

    ''' <summary>A text box. Value is the text, or DBNull while the box is empty; ValueChanged follows
    ''' every change of the text.</summary>
    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler

        Public ReadOnly Property Value As Object
            Get
                If TextLength = 0 Then Return DBNull.Value
                Return Text
            End Get
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A check box.</summary>
    Public Class UltraCheckEditor
        Inherits CheckBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A set of option buttons, one per item; Value is the data value of the checked one.</summary>
    Public Class UltraOptionSet
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_items As New ValueListItemsCollection()
        Private ReadOnly m_buttons As New List(Of RadioButton)
        Private m_value As Object

        Public Sub New()
            AddHandler m_items.Changed, Sub(s, e) BuildButtons()
        End Sub

        Public Property BorderStyle As UIElementBorderStyle

        Public ReadOnly Property Items As ValueListItemsCollection
            Get
                Return m_items
            End Get
        End Property

        Public Property ItemSpacingHorizontal As Integer

        Public Property ItemSpacingVertical As Integer

        Public Property TextIndentation As Integer

        Public Property Value As Object
            Get
                Return m_value
            End Get
            Set(value As Object)
                m_value = value
                For Each rb As RadioButton In m_buttons
                    rb.Checked = ValueList.ValuesEqual(DirectCast(rb.Tag, ValueListItem).DataValue, value)
                Next
            End Set
        End Property

        Private Sub BuildButtons()
            For Each rb As RadioButton In m_buttons
                Controls.Remove(rb)
                rb.Dispose()
            Next
            m_buttons.Clear()
            Dim y As Integer = 0
            For Each item As ValueListItem In m_items
                Dim rb As New RadioButton With {
                    .Text = item.ToString(),
                    .Tag = item,
                    .AutoSize = True,
                    .Location = New Point(ItemSpacingHorizontal, y),
                    .Checked = ValueList.ValuesEqual(item.DataValue, m_value)}
                AddHandler rb.CheckedChanged, AddressOf Button_CheckedChanged
                m_buttons.Add(rb)
                Controls.Add(rb)
                y += rb.PreferredSize.Height + ItemSpacingVertical
            Next
        End Sub

        Private Sub Button_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim rb As RadioButton = DirectCast(sender, RadioButton)
            ' A button the user checks updates the value here without raising any event, unlike
            ' Infragistics' UltraOptionSet, which raises ValueChanged when its value changes.
            If rb.Checked Then m_value = DirectCast(rb.Tag, ValueListItem).DataValue
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim y As Integer = 0
            For Each rb As RadioButton In m_buttons
                rb.Location = New Point(ItemSpacingHorizontal, y)
                y += rb.PreferredSize.Height + ItemSpacingVertical
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            BuildButtons()
        End Sub
    End Class

    ''' <summary>A picture box that scales its image to fit.</summary>
    Public Class UltraPictureBox
        Inherits PictureBox

        Public Sub New()
            SizeMode = PictureBoxSizeMode.Zoom
        End Sub

        ''' <summary>
        ''' BorderShadowColor is only stored and never drawn in this stub, unlike Infragistics,
        ''' where it colours the picture box's border shadow.
        ''' </summary>
        Public Property BorderShadowColor As Color
    End Class

    ''' <summary>A track bar from 0 to MaxValue.</summary>
    Public Class UltraTrackBar
        Inherits TrackBar

        Public Property MaxValue As Integer
            Get
                Return Maximum
            End Get
            Set(value As Integer)
                Maximum = value
            End Set
        End Property
    End Class

End Namespace
