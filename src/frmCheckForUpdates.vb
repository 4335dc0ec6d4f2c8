' A modal dialog that runs the ClickOnce check and download asynchronously and shows their
' progress. On load it either downloads at once, when clsUpdateManager.blnUpdateReady is set, or
' starts a check. The check-completed handler then stops with a message, starts a required update
' on its own, or asks the user. The caption of butCancel serves as state: "&Close" means nothing
' is running and the button closes the form, while any other caption makes it cancel.
Imports System.Deployment.Application

Public Class frmCheckForUpdates

    Private WithEvents m_adDeployment As ApplicationDeployment
    'this form works as follows:
    'when this form is displayed we are either checking for updates or installing updates (see below)
    'when we are checking we display the form until the check is complete

#Region "Form Routines"

    Private Sub frmCheckForUpdates_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Clearing the WithEvents field detaches every deployment handler, so late events cannot
        ' update the closing form.
        m_adDeployment = Nothing
    End Sub

    Private Sub frmCheckForUpdates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without network deployment there is no deployment object; m_adDeployment stays Nothing
        ' and the form only shows the message with a Close button.
        If Not ApplicationDeployment.IsNetworkDeployed Then
            lblStatus.Text = "Application does not support automatic updates."
            butCancel.Text = "&Close"
            butCancel.Enabled = True
            Exit Sub
        End If
        m_adDeployment = ApplicationDeployment.CurrentDeployment
        'see if an update is waiting
        If clsUpdateManager.blnUpdateReady Then
            'an update is ready, install it
            lblStatus.Text = "Downloading update..."
            m_adDeployment.UpdateAsync()
        Else
            'no update is ready, check for updates
            lblStatus.Text = "Checking for updates..."
            m_adDeployment.CheckForUpdateAsync()
        End If
    End Sub

#End Region

#Region "App Installation Routines"

    Private Sub m_adDeployment_CheckForUpdateProgressChanged(ByVal sender As Object, ByVal e As System.Deployment.Application.DeploymentProgressChangedEventArgs) Handles m_adDeployment.CheckForUpdateProgressChanged
        'display the progress
        lblStatus.Text = String.Format("Checking for updates...{0}{0}{1} of {2}", vbCrLf, BytesToString(e.BytesCompleted), BytesToString(e.BytesTotal))
        ' Maximum is set before Value so that Value never exceeds Maximum. Both byte counts must
        ' fit an Integer for the CInt conversions.
        pbProgress.Maximum = CInt(e.BytesTotal)
        pbProgress.Value = CInt(e.BytesCompleted)
    End Sub

    Private Sub m_adDeployment_CheckForUpdateCompleted(ByVal sender As Object, ByVal e As System.Deployment.Application.CheckForUpdateCompletedEventArgs) Handles m_adDeployment.CheckForUpdateCompleted
        ' The checks run in order: error, cancellation, no update, required update, optional
        ' update. Each branch that ends the dialog's work switches the button to "&Close".
        If e.Error IsNot Nothing Then
            lblStatus.Text = "Error checking for updates:" & vbCrLf & e.Error.Message
            butCancel.Text = "&Close"
            butCancel.Enabled = True
            Exit Sub
        End If
        If e.Cancelled = True Then
            lblStatus.Text = "Checking for updates cancelled."
            butCancel.Text = "&Close"
            butCancel.Enabled = True
            Exit Sub
        End If
        If e.UpdateAvailable = False Then
            lblStatus.Text = "Your application is up to date."
            butCancel.Text = "&Close"
            butCancel.Enabled = True
            Exit Sub
        End If
        If e.IsUpdateRequired Then
            lblStatus.Text = "Mandatory update found."
            ' A mandatory update cannot be declined or cancelled, so the button stays disabled
            ' while UpdateAsync runs.
            butCancel.Enabled = False
            MsgBox("A mandatory update for your application has been found. This update will now be downloaded and installed.")
            m_adDeployment.UpdateAsync()
            Exit Sub
        End If
        lblStatus.Text = "Update found."
        ' The button is disabled while the Yes/No box is open. If the user accepts, it is
        ' re-enabled with its caption unchanged, so a click cancels the download.
        butCancel.Enabled = False
        If MsgBox("An application update is available. Would you like to update your application?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Update Available") = MsgBoxResult.Yes Then
            lblStatus.Text = "Downloading update..."
            butCancel.Enabled = True
            m_adDeployment.UpdateAsync()
        Else
            lblStatus.Text = "Update cancelled."
            butCancel.Text = "&Close"
            butCancel.Enabled = True
        End If
    End Sub

    Private Sub m_adDeployment_UpdateProgressChanged(ByVal sender As Object, ByVal e As System.Deployment.Application.DeploymentProgressChangedEventArgs) Handles m_adDeployment.UpdateProgressChanged
        'display the progress
        lblStatus.Text = String.Format("Downloading update...{0}{0}{1} of {2}", vbCrLf, BytesToString(e.BytesCompleted), BytesToString(e.BytesTotal))
        pbProgress.Maximum = CInt(e.BytesTotal)
        pbProgress.Value = CInt(e.BytesCompleted)
    End Sub

    Private Sub m_adDeployment_UpdateCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles m_adDeployment.UpdateCompleted
        If e.Error IsNot Nothing Then
            lblStatus.Text = "Error downloading update:" & vbCrLf & e.Error.Message
            butCancel.Text = "&Close"
            butCancel.Enabled = True
            Exit Sub
        End If
        If e.Cancelled = True Then
            lblStatus.Text = "Downloading update cancelled."
            butCancel.Text = "&Close"
            butCancel.Enabled = True
            Exit Sub
        End If
        ' Value is zeroed before Maximum so that Value is never above Maximum.
        pbProgress.Value = 0
        pbProgress.Maximum = 0
        If MsgBox("Application update complete. Restart application?", MsgBoxStyle.YesNo, "Update Complete") = MsgBoxResult.Yes Then
            ' Application.Restart closes the application and launches it again, which loads the
            ' newly installed version.
            Application.Restart()
        End If
    End Sub

#End Region

#Region "Helper Routines"

    ''' <summary>
    ''' Divides by 1024 until the value drops below 1024 or the last unit is reached. For example,
    ''' 1572864 becomes 1536, then 1.5, giving "1.50Mb"; 500 stays "500.00b".
    ''' </summary>
    Private Function BytesToString(ByVal lngNumBytes As Long) As String
        Dim astrFormat As String() = {"b", "Kb", "Mb", "Gb", "Tb", "Pb"}
        Dim iFormat As Integer
        Dim dblNumBytes As Double = lngNumBytes
        Do While dblNumBytes >= 1024 And iFormat < astrFormat.Length - 1
            iFormat += 1
            dblNumBytes = dblNumBytes / 1024
        Loop
        Return String.Format("{0:0.00}{1}", dblNumBytes, astrFormat(iFormat))
    End Function

    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' The caption decides the action: "&Close" closes the form, any other caption means an
        ' operation may be running.
        If butCancel.Text = "&Close" Then
            Me.Close()
        Else
            ' The button does not record which operation is active, so both cancels are requested;
            ' the outcome arrives in the matching completed handler with e.Cancelled set.
            m_adDeployment.CheckForUpdateAsyncCancel()
            m_adDeployment.UpdateAsyncCancel()
        End If
    End Sub

#End Region

End Class
