' Stand-in for Infragistics WinForms controls (Infragistics.Win.UltraWinTabbedMdi): the tabbed MDI
' manager, written from the program's callers. MDI children show as plain MDI windows; a child that is
' given the focus (as a tab brought to the front) becomes the active one.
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

        Private m_frmMdiParent As Form

        ''' <summary>The MDI container whose children this manages.</summary>
        Public Property MdiParent As Form
            Get
                Return m_frmMdiParent
            End Get
            Set(ByVal value As Form)
                m_frmMdiParent = value
                ' The form may become an MDI container (and get its MdiClient) only after this is set.
                AddHandler value.ControlAdded, AddressOf ParentControlAdded
                For Each ctlClient As Control In value.Controls
                    ParentControlAdded(value, New ControlEventArgs(ctlClient))
                Next
            End Set
        End Property

        Private Sub ParentControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs)
            If TypeOf e.Control Is MdiClient Then AddHandler e.Control.ControlAdded, AddressOf ChildAdded
        End Sub

        Private Sub ChildAdded(ByVal sender As Object, ByVal e As ControlEventArgs)
            RemoveHandler e.Control.GotFocus, AddressOf ChildGotFocus
            AddHandler e.Control.GotFocus, AddressOf ChildGotFocus
        End Sub

        Private Sub ChildGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            Dim frmChild As Form = CType(sender, Form)
            If m_frmMdiParent.ActiveMdiChild IsNot frmChild Then frmChild.Activate()
        End Sub

        Public Property ViewStyle As ViewStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
