' Stand-in for Infragistics WinForms controls (Infragistics.Win): appearances, value lists and the shared
' enums, written from the program's callers.
Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum Alpha
        [Default]
        Transparent
        Translucent
    End Enum

    Public Enum DropDownStyle
        [Default]
        DropDown
    End Enum

    Public Enum EditorWithComboValueSource
        [Default]
        CheckedItems
    End Enum

    Public Enum GradientAlignment
        [Default]
        Element
    End Enum

    ''' <summary>
    ''' Only some of the library's gradient styles are declared here. The numeric values follow the
    ''' declaration order.
    ''' </summary>
    Public Enum GradientStyle
        [Default]
        None
        Vertical
        Horizontal
        Elliptical
        ForwardDiagonal
        VerticalBump
    End Enum

    Public Enum HeaderStyle
        [Default]
        WindowsXPCommand
        XPThemed
    End Enum

    Public Enum ImageBackgroundStyle
        [Default]
        Stretched
    End Enum

    Public Enum ItemCheckArea
        [Default]
        CheckBox
    End Enum

    Public Enum TextTrimming
        [Default]
        EllipsisCharacter
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        None
        Solid
        Dotted
        Rounded1Etched
        Rounded4
    End Enum

    Public Enum UIElementButtonStyle
        [Default]
        Button
    End Enum

    ''' <summary>Look of an element. Stored only; the stand-in draws with the WinForms defaults.</summary>
    Public Class Appearance
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackColorAlpha As Alpha
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BackGradientStyle As GradientStyle
        Public Property BorderColor As Color
        Public Property ForeColor As Color
        Public Property Image As Object
        Public Property ImageBackground As Object
        Public Property ImageBackgroundAlpha As Alpha
        Public Property ImageBackgroundStyle As ImageBackgroundStyle
        Public Property TextHAlignAsString As String
        Public Property TextTrimming As TextTrimming

        ''' <summary>A copy of the image (controls may dispose what they are given), or Nothing.</summary>
        Friend Function ImageCopy(Optional ByVal size As Size = Nothing) As Image
            Dim img As Image = TryCast(Image, Image)
            If img Is Nothing Then Return Nothing
            Try
                If size.Width > 0 AndAlso size.Height > 0 Then Return New Bitmap(img, size)
                Return New Bitmap(img)
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function
    End Class

    ''' <summary>Holder of one appearance (explorer bar items, toolbar tools).</summary>
    Public Class AppearancesHolder
        Private m_appearance As Appearance

        Public Property Appearance As Appearance
            Get
                If m_appearance Is Nothing Then m_appearance = New Appearance()
                Return m_appearance
            End Get
            Set(value As Appearance)
                m_appearance = value
            End Set
        End Property

        Friend ReadOnly Property HasAppearance As Boolean
            Get
                Return m_appearance IsNot Nothing
            End Get
        End Property
    End Class

    ''' <summary>A list of data values with the text shown for each.</summary>
    Public Class ValueList
        Private ReadOnly m_items As New ValueListItemsCollection()
        Private ReadOnly m_id As Integer

        Public Sub New()
        End Sub

        Public Sub New(ByVal id As Integer)
            m_id = id
        End Sub

        Public ReadOnly Property ValueListItems As ValueListItemsCollection
            Get
                Return m_items
            End Get
        End Property

        ''' <summary>The item whose data value equals the value, or Nothing.</summary>
        Friend Function FindByDataValue(ByVal value As Object) As ValueListItem
            For Each item As ValueListItem In m_items
                If ValuesEqual(item.DataValue, value) Then Return item
            Next
            Return Nothing
        End Function

        ''' <summary>The item whose display text equals the text (ignoring case), or Nothing.</summary>
        Friend Function FindByText(ByVal text As String) As ValueListItem
            For Each item As ValueListItem In m_items
                If String.Equals(item.DisplayText, text, StringComparison.OrdinalIgnoreCase) Then Return item
            Next
            Return Nothing
        End Function

        ''' <summary>Compares two data values; numbers compare by value whatever their type.</summary>
        Friend Shared Function ValuesEqual(ByVal a As Object, ByVal b As Object) As Boolean
            If a Is Nothing OrElse TypeOf a Is DBNull Then Return b Is Nothing OrElse TypeOf b Is DBNull
            If b Is Nothing OrElse TypeOf b Is DBNull Then Return False
            If IsNumber(a) AndAlso IsNumber(b) Then Return Convert.ToDecimal(a) = Convert.ToDecimal(b)
            If IsNumber(a) OrElse IsNumber(b) Then
                Dim da, db As Decimal
                If Decimal.TryParse(Convert.ToString(a, Globalization.CultureInfo.InvariantCulture), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, da) AndAlso
                   Decimal.TryParse(Convert.ToString(b, Globalization.CultureInfo.InvariantCulture), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, db) Then
                    Return da = db
                End If
                Return False
            End If
            Return a.Equals(b) OrElse String.Equals(a.ToString(), b.ToString(), StringComparison.Ordinal)
        End Function

        Private Shared Function IsNumber(ByVal o As Object) As Boolean
            Select Case Type.GetTypeCode(o.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function
    End Class

    ''' <summary>One data value and its display text.</summary>
    Public Class ValueListItem
        Public Sub New()
        End Sub

        Public Sub New(ByVal dataValue As Object, ByVal displayText As String)
            Me.DataValue = dataValue
            Me.DisplayText = displayText
        End Sub

        Public Property DataValue As Object
        Public Property DisplayText As String

        Public Overrides Function ToString() As String
            If DisplayText IsNot Nothing Then Return DisplayText
            If DataValue Is Nothing Then Return String.Empty
            Return DataValue.ToString()
        End Function
    End Class

    Public Class ValueListItemsCollection
        Implements IEnumerable

        Private ReadOnly m_list As New List(Of ValueListItem)

        ''' <summary>Raised after items are added, so an owner can redraw them.</summary>
        Friend Event Changed As EventHandler

        Public Function Add(ByVal item As ValueListItem) As ValueListItem
            m_list.Add(item)
            RaiseEvent Changed(Me, EventArgs.Empty)
            Return item
        End Function

        Public Sub AddRange(ByVal items As ValueListItem())
            m_list.AddRange(items)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Count is Friend here, so program code can't read it, and items can't be removed. The
        ''' library's collection exposes its count publicly and lets items be removed or cleared.
        ''' </summary>
        Friend ReadOnly Property Count As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

End Namespace
