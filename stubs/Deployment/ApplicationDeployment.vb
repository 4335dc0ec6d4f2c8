' Stand-in for ClickOnce's System.Deployment.Application (ApplicationDeployment, UpdateCheckInfo and the
' update events' arguments), written from the program's callers (clsUpdateManager, frmCheckForUpdates).
' A program started here is never a ClickOnce (network) deployment: IsNetworkDeployed is False and
' CurrentDeployment throws InvalidDeploymentException, as ClickOnce does for a program started any other way.
Imports System.ComponentModel

Namespace System.Deployment.Application

    ''' <summary>The ClickOnce deployment of the running program.</summary>
    Public NotInheritable Class ApplicationDeployment

        Private Sub New()
        End Sub

        ''' <summary>True only when the running program was installed by ClickOnce; never here.</summary>
        Public Shared ReadOnly Property IsNetworkDeployed As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>The program's deployment; a program that is not network deployed has none.</summary>
        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                If Not IsNetworkDeployed Then
                    Throw New InvalidDeploymentException("Application identity is not set: the application is not network deployed.")
                End If
                Return New ApplicationDeployment
            End Get
        End Property

        Public Event CheckForUpdateProgressChanged As DeploymentProgressChangedEventHandler
        Public Event CheckForUpdateCompleted As CheckForUpdateCompletedEventHandler
        Public Event UpdateProgressChanged As DeploymentProgressChangedEventHandler
        Public Event UpdateCompleted As AsyncCompletedEventHandler

        ' There is no deployment server to ask, so every request fails as ClickOnce fails without one.
        Private Shared Function NoDeployment() As Exception
            Return New InvalidDeploymentException("The application is not network deployed; there is no deployment to check or update.")
        End Function

        Public Function CheckForDetailedUpdate() As UpdateCheckInfo
            Throw NoDeployment()
        End Function

        Public Sub CheckForUpdateAsync()
            RaiseEvent CheckForUpdateCompleted(Me, New CheckForUpdateCompletedEventArgs(NoDeployment(), False, Nothing, False, False))
        End Sub

        Public Sub CheckForUpdateAsyncCancel()
        End Sub

        Public Sub UpdateAsync()
            RaiseEvent UpdateCompleted(Me, New AsyncCompletedEventArgs(NoDeployment(), False, Nothing))
        End Sub

        Public Sub UpdateAsyncCancel()
        End Sub

    End Class

    ''' <summary>What a detailed update check found.</summary>
    Public Class UpdateCheckInfo

        Friend Sub New(blnUpdateAvailable As Boolean, blnIsUpdateRequired As Boolean)
            UpdateAvailable = blnUpdateAvailable
            IsUpdateRequired = blnIsUpdateRequired
        End Sub

        Public ReadOnly Property UpdateAvailable As Boolean
        Public ReadOnly Property IsUpdateRequired As Boolean

    End Class

    Public Delegate Sub DeploymentProgressChangedEventHandler(sender As Object, e As DeploymentProgressChangedEventArgs)
    Public Delegate Sub CheckForUpdateCompletedEventHandler(sender As Object, e As CheckForUpdateCompletedEventArgs)

    Public Class DeploymentProgressChangedEventArgs
        Inherits ProgressChangedEventArgs

        Friend Sub New(lngBytesCompleted As Long, lngBytesTotal As Long, userState As Object)
            MyBase.New(If(lngBytesTotal = 0, 0, CInt(lngBytesCompleted * 100 \ lngBytesTotal)), userState)
            BytesCompleted = lngBytesCompleted
            BytesTotal = lngBytesTotal
        End Sub

        Public ReadOnly Property BytesCompleted As Long
        Public ReadOnly Property BytesTotal As Long

    End Class

    Public Class CheckForUpdateCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(exError As Exception, blnCancelled As Boolean, userState As Object, blnUpdateAvailable As Boolean, blnIsUpdateRequired As Boolean)
            MyBase.New(exError, blnCancelled, userState)
            m_blnUpdateAvailable = blnUpdateAvailable
            m_blnIsUpdateRequired = blnIsUpdateRequired
        End Sub

        Private ReadOnly m_blnUpdateAvailable As Boolean
        Private ReadOnly m_blnIsUpdateRequired As Boolean

        ' As with the framework's completed-event arguments, the results are unreadable after an error or cancel.
        Public ReadOnly Property UpdateAvailable As Boolean
            Get
                RaiseExceptionIfNecessary()
                Return m_blnUpdateAvailable
            End Get
        End Property

        Public ReadOnly Property IsUpdateRequired As Boolean
            Get
                RaiseExceptionIfNecessary()
                Return m_blnIsUpdateRequired
            End Get
        End Property

    End Class

    Public Class InvalidDeploymentException
        Inherits SystemException

        Public Sub New(strMessage As String)
            MyBase.New(strMessage)
        End Sub

    End Class

End Namespace
