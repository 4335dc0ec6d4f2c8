' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinSchedule): the calendar combo,
' written from the program's callers.
Namespace Infragistics.Win.UltraWinSchedule.CalendarCombo

    ''' <summary>A quick-pick button of the calendar drop-down; kept only.</summary>
    Public Class DateButton
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule

    Public Class DateButtonsCollection
        Implements IEnumerable

        Private ReadOnly m_list As New List(Of CalendarCombo.DateButton)

        Public Sub Add(ByVal button As CalendarCombo.DateButton)
            m_list.Add(button)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    ''' <summary>A date picker whose Value is a Date, or DBNull while no date is chosen (then it
    ''' shows blank). Picking a date in the drop-down sets it.</summary>
    Public Class UltraCalendarCombo
        Inherits DateTimePicker
        Implements ISupportInitialize

        Private ReadOnly m_dateButtons As New DateButtonsCollection()
        Private m_isNull As Boolean
        Private m_setting As Boolean

        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub

        Public ReadOnly Property DateButtons As DateButtonsCollection
            Get
                Return m_dateButtons
            End Get
        End Property

        Public Property NonAutoSizeHeight As Integer

        Public Shadows Property Value As Object
            Get
                If m_isNull Then Return DBNull.Value
                Return MyBase.Value
            End Get
            Set(value As Object)
                m_setting = True
                Try
                    If value Is Nothing OrElse TypeOf value Is DBNull OrElse
                       (TypeOf value Is String AndAlso DirectCast(value, String).Trim().Length = 0) Then
                        m_isNull = True
                        Format = DateTimePickerFormat.Custom
                        CustomFormat = " "
                    Else
                        Dim d As Date = CDate(value)
                        ' Out-of-range dates are clamped to MinDate or MaxDate here, where
                        ' assigning them straight to the inherited DateTimePicker.Value would
                        ' throw ArgumentOutOfRangeException.
                        If d < MinDate Then d = MinDate
                        If d > MaxDate Then d = MaxDate
                        m_isNull = False
                        Format = DateTimePickerFormat.Short
                        MyBase.Value = d
                    End If
                Finally
                    m_setting = False
                End Try
                OnTextChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
            If Not m_setting AndAlso m_isNull Then
                m_isNull = False
                Format = DateTimePickerFormat.Short
            End If
            MyBase.OnValueChanged(eventargs)
            If Not m_setting Then OnTextChanged(EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
