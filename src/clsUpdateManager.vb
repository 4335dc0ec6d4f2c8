' Shared entry points for ClickOnce updating. CheckForUpdate queries the deployment synchronously
' and records the result in uciUpdate and blnUpdateReady. frmCheckForUpdates reads blnUpdateReady
' on load to choose between downloading at once and checking first. ShowCheckForUpdateForm clears
' both fields before showing the form, while InstallUpdate keeps them, so after a positive
' CheckForUpdate the form goes straight to the download.
Imports System.Deployment.Application

Public Class clsUpdateManager

    Private Shared m_frmUpdate As frmCheckForUpdates
    Public Shared uciUpdate As UpdateCheckInfo = Nothing
    Public Shared blnUpdateReady As Boolean = False

    Public Enum UpdateStatus
        NoUpdate
        UpdateReady
        MandatoryUpdate
        UpdateError
        UpdateUnsupported
    End Enum

    Public Shared Sub ShowCheckForUpdateForm()
        Try
            uciUpdate = Nothing
            blnUpdateReady = False
            m_frmUpdate = New frmCheckForUpdates
            m_frmUpdate.ShowDialog()
            m_frmUpdate.Dispose()
            m_frmUpdate = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' If the application is network deployed but no update is available, no Return runs, so the
    ''' function yields the enum default, NoUpdate, and leaves blnUpdateReady unchanged.
    ''' </summary>
    Public Shared Function CheckForUpdate() As UpdateStatus
        Try
            'see if an update is available
            If Not ApplicationDeployment.IsNetworkDeployed Then
                'updates aren't supported
                Return UpdateStatus.UpdateUnsupported
            End If
            'get the information from the server
            uciUpdate = ApplicationDeployment.CurrentDeployment.CheckForDetailedUpdate()
            'we return values here so we know whether or not the user wants to update
            If uciUpdate.UpdateAvailable Then
                blnUpdateReady = True
                If uciUpdate.IsUpdateRequired Then
                    Return UpdateStatus.MandatoryUpdate
                Else
                    Return UpdateStatus.UpdateReady
                End If
            End If
        Catch ex As Exception
            ' Any exception maps to UpdateError; uciUpdate is replaced only when the query
            ' succeeds.
            Return UpdateStatus.UpdateError
        End Try
    End Function

    Public Shared Sub InstallUpdate()
        Try
            m_frmUpdate = New frmCheckForUpdates
            m_frmUpdate.ShowDialog()
            m_frmUpdate.Dispose()
            m_frmUpdate = Nothing
        Catch ex As Exception

        End Try
    End Sub

End Class
