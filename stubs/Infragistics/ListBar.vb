' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinListBar): the event arguments
' the program's list bar handlers take, written from the program's callers.
Namespace Infragistics.Win.UltraWinListBar

    Public Class Group
        Public Property Text As String
    End Class

    Public Class Item
        Public Property Group As Group
        Public Property Text As String
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs

        Public Sub New(ByVal item As Item)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As Item
    End Class

    Public Class GroupEventArgs
        Inherits EventArgs

        Public Sub New(ByVal group As Group)
            Me.Group = group
        End Sub

        Public ReadOnly Property Group As Group
    End Class

End Namespace
