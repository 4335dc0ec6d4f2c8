' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinTabbedMdi): the tabbed MDI
' manager, written from the program's callers. MDI children show as plain MDI windows.
Namespace Infragistics.Win.UltraWinTabbedMdi

    Public Enum ViewStyle
        [Default]
        Office2007
    End Enum

    Public Class UltraTabbedMdiManager
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>The MDI container whose children this manages.</summary>
        Public Property MdiParent As Form

        Public Property ViewStyle As ViewStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
