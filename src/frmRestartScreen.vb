''' <summary>
''' Shows a ten-second countdown before restarting the application, driven by a 100 ms timer that
''' moves a 0–100 progress bar one step per tick and rewrites the label every tenth tick. Load sets
''' up the bar and starts the timer, each tick advances the shared counter, and the restart fires
''' once the counter passes 100. The restart button skips the countdown, while cancelling or closing
''' the form stops the timer, and closing also disposes it.
''' </summary>
Public Class frmRestartScreen

    ''' <summary>
    ''' Created only in Load, so it can still be Nothing when the cancel and close handlers run;
    ''' that is why they check for it.
    ''' </summary>
    Private WithEvents trm As Timer
    Private intProgress As Integer

    Private Sub frmRestartScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Step = 1

        intProgress = 0
        Me.lblmsg.Text = "Program will restart in 10 seconds"
        trm = New Timer()
        ' 100 ticks of 100 ms give the ten seconds the label promises, and each tick is one step
        ' of the 0–100 bar.
        trm.Interval = 100
        trm.Enabled = True

    End Sub

    Private Sub trm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trm.Tick
        ' The timer is paused for the duration of the handler and re-enabled at its end.
        trm.Enabled = False
        intProgress = intProgress + 1

        Me.ProgressBar1.PerformStep()


        ' Every tenth tick marks one elapsed second, so tick 10 shows 9 seconds and tick 100 shows
        ' 0.
        Select Case intProgress
            Case 10
                Me.lblmsg.Text = "Program will restart in " & 9 & " seconds"
            Case 20
                Me.lblmsg.Text = "Program will restart in " & 8 & " seconds"
            Case 30
                Me.lblmsg.Text = "Program will restart in " & 7 & " seconds"
            Case 40
                Me.lblmsg.Text = "Program will restart in " & 6 & " seconds"
            Case 50
                Me.lblmsg.Text = "Program will restart in " & 5 & " seconds"
            Case 60
                Me.lblmsg.Text = "Program will restart in " & 4 & " seconds"
            Case 70
                Me.lblmsg.Text = "Program will restart in " & 3 & " seconds"
            Case 80
                Me.lblmsg.Text = "Program will restart in " & 2 & " seconds"
            Case 90
                Me.lblmsg.Text = "Program will restart in " & 1 & " seconds"
            Case 100
                Me.lblmsg.Text = "Program will restart in " & 0 & " seconds"
        End Select

        ' The restart comes one interval after the label reads 0; on this 101st tick PerformStep
        ' leaves the bar at its Maximum of 100.
        If intProgress >= 101 Then
            Application.Restart()
        End If
        trm.Enabled = True
    End Sub

    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestart.Click
        Application.Restart()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If trm IsNot Nothing Then
            trm.Enabled = False
        End If
        Me.Close()
    End Sub

    Private Sub frmRestartScreen_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If trm IsNot Nothing Then
            trm.Enabled = False
            trm.Dispose()
        End If
    End Sub
End Class
