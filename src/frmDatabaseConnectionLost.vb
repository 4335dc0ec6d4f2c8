' Shows a dialog that reports a lost database connection and lets the user choose how to continue.
' The constructor records the message text and two mode flags, and the Load handler then fills the
' server and database fields from the global connection string and sizes the layout. In the normal
' mode the form starts minimized to a tray icon, and a shared timer raises a desktop alert every
' 30 seconds until the form is restored. The OK button checks the file paths when needed, asks for
' the setup password and closes with OK (create a new database) or Yes (configure the existing
' one), while Cancel closes with No.
Imports System.Timers
Public Class frmDatabaseConnectionLost
    Private blnIsConnectionOk As Boolean
    Public Property IsConnectionOk As Boolean
        Get
            Return blnIsConnectionOk
        End Get
        Set(value As Boolean)
            blnIsConnectionOk = value
        End Set
    End Property
    Dim m_strServer As String = ""
    Dim m_strDBName As String = ""
    Dim m_strText As String = ""
    Dim m_blnFirstTimeRun As Boolean = False
    Dim m_blnViewOnly As Boolean = False
    ''' <summary>
    ''' Shared across all instances, so each non-view-only form that loads replaces whatever timer
    ''' an earlier instance left here.
    ''' </summary>
    Private Shared timerDatabaseLostAlert As System.Timers.Timer
    ''' <summary>
    ''' Shared initializer, so it is set once for the type: alerts are suppressed until 30 seconds
    ''' after the type is first used, not after each form opens.
    ''' </summary>
    Shared dateTimeSnoozedUntil As Date = Date.Now.AddSeconds(30)
    ''' <summary>
    ''' Alert interval in milliseconds, which is 30 seconds.
    ''' </summary>
    Const timeoutMilliseconds As Double = 30000
    ''' <summary>
    ''' Holds the window returned by the most recent alert shown from ShowAlert.
    ''' </summary>
    Private Shared windowDatabaseLostAlertInfo As Infragistics.Win.Misc.UltraDesktopAlertWindowInfo

    Public Sub New(ByVal strText As String, ByVal blnFirstTimeRun As Boolean, ByVal blnViewOnly As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_strText = strText
        m_blnFirstTimeRun = blnFirstTimeRun
        m_blnViewOnly = blnViewOnly

    End Sub
    Private Sub frmDatabaseConnectionLost_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' Fields are filled before the layout is set, so the controls already hold their text when
        ' InitFormLayout calls Update.
        PopulateFormData()
        InitFormLayout()
        If m_blnViewOnly Then
            btnMinimize.Visible = False
            ' Moves OK into the hidden Minimize button's place so the view-only layout has no gap.
            btnOk.Location = btnMinimize.Location
            Me.WindowState = FormWindowState.Normal
            notifyIcon.Visible = False
        Else
            timerDatabaseLostAlert = New System.Timers.Timer(timeoutMilliseconds)
            ' The handler takes no parameters, which Visual Basic's relaxed delegate conversion
            ' accepts for the Elapsed event.
            AddHandler timerDatabaseLostAlert.Elapsed, AddressOf OnTimedDesktopAlert
            timerDatabaseLostAlert.Start()
            Me.WindowState = FormWindowState.Minimized
            notifyIcon.Visible = True
        End If

        btnOk.Focus()

    End Sub

    Private Sub InitFormLayout()

        ' A first-run form is 458 pixels high to fit the create-or-configure options and path
        ' fields, and 364 high when those controls are hidden.
        If m_blnFirstTimeRun Then
            Me.Size = New Size(Me.Size.Width, 458)
            radCreateNewDB.Visible = True
            radConfigDB.Visible = True
            lblDBFilePath.Visible = True
            lblDBLogPath.Visible = True
            txtDBFilePath.Visible = True
            txtDBLogPath.Visible = True
            btnDBFilePath.Visible = True
            btnDBLogPath.Visible = True
            txtDBFilePath.Text = g_strPresetDBFilePath
            txtDBLogPath.Text = g_strPresetDBLogPath

        Else
            Me.Size = New Size(Me.Size.Width, 364)
            radCreateNewDB.Visible = False
            radConfigDB.Visible = False
            lblDBFilePath.Visible = False
            lblDBLogPath.Visible = False
            txtDBFilePath.Visible = False
            txtDBLogPath.Visible = False
            btnDBFilePath.Visible = False
            btnDBLogPath.Visible = False
            ' Disabling the hidden controls matches the state that radCreateNewDB_CheckedChanged
            ' sets when creation is not chosen.
            lblDBFilePath.Enabled = False
            lblDBLogPath.Enabled = False
            txtDBFilePath.Enabled = False
            txtDBLogPath.Enabled = False
            btnDBFilePath.Enabled = False
            btnDBLogPath.Enabled = False
        End If

        Me.Update()

    End Sub

    Private Sub PopulateFormData()

        Try

            ' With an empty connection string, the server, database and message controls keep
            ' their designer text.
            If String.IsNullOrEmpty(g_strConnectionString) = False Then

                Dim builder As New SqlClient.SqlConnectionStringBuilder
                ' The builder parses the string, so a malformed value throws and goes to
                ' ExceptionHandler.
                builder.ConnectionString = g_strConnectionString

                txtServerName.Text = builder.DataSource
                txtDBName.Text = builder.InitialCatalog

                'get and show last db database connection error
                lblText.Text = m_strText
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

    End Sub

    Private Function BrowseFile() As String
        Dim oFolderBrowserDialog As New FolderBrowserDialog

        Dim strSelectedFolder As String = ""
        oFolderBrowserDialog.ShowNewFolderButton = True
        oFolderBrowserDialog.RootFolder = Environment.SpecialFolder.MyComputer

        If oFolderBrowserDialog.ShowDialog = DialogResult.OK Then
            strSelectedFolder = oFolderBrowserDialog.SelectedPath
        End If
        ' Returns an empty string when the dialog is cancelled.
        Return strSelectedFolder
    End Function
    Private WithEvents brsFile As New OpenFileDialog
    Private Function FormValidate() As Boolean
        Dim blnResult As Boolean = True

        ' Only a first-run form shows path fields, so other forms always pass.
        If m_blnFirstTimeRun = False Then
            Return True
        End If
        'check db file path
        If txtDBFilePath.Text.Contains("AddDBFileNameHere.mdf") Then
            blnResult = False
        End If
        If txtDBFilePath.Text.Contains(".mdf") = False Then
            blnResult = False
        End If
        'ckech db log path
        If txtDBLogPath.Text.Contains("AddDBLogFileNameHere.ldf") Then
            blnResult = False
        End If
        If txtDBLogPath.Text.Contains(".ldf") = False Then
            blnResult = False
        End If

        Return blnResult

    End Function

    Private Sub radCreateNewDB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCreateNewDB.CheckedChanged
        If radCreateNewDB.Checked Then

            lblDBFilePath.Enabled = True
            lblDBLogPath.Enabled = True
            txtDBFilePath.Enabled = True
            txtDBLogPath.Enabled = True
            btnDBFilePath.Enabled = True
            btnDBLogPath.Enabled = True

        Else

            lblDBFilePath.Enabled = False
            lblDBLogPath.Enabled = False
            txtDBFilePath.Enabled = False
            txtDBLogPath.Enabled = False
            btnDBFilePath.Enabled = False
            btnDBLogPath.Enabled = False

        End If
    End Sub

    Private Sub btnDBFilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDBFilePath.Click
        ' If browsing is cancelled this gives "\AddDBFileNameHere.mdf", which FormValidate rejects
        ' until the user types a real file name.
        txtDBFilePath.Text = BrowseFile() & "\" & "AddDBFileNameHere.mdf"

    End Sub

    Private Sub btnDBLogPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDBLogPath.Click
        txtDBLogPath.Text = BrowseFile() & "\" & "AddDBLogFileNameHere.ldf"
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If FormValidate() = True Then
            'get password from user
            Using frm As New frmPasswordEntry()
                frm.Caption = "Enter database setup password:"
                frm.Password = g_AppSettings.DBSetupPass
                ' If password entry is cancelled, DialogResult stays unset and the form stays
                ' open.
                If frm.ShowDialog = DialogResult.OK Then
                    If radCreateNewDB.Checked Then
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        ' The chosen paths are copied to the globals only for the create-new
                        ' choice, which returns OK.
                        g_strDBFilePath = txtDBFilePath.Text
                        g_strDBLogPath = txtDBLogPath.Text
                    Else
                        ' Yes tells the caller to configure the existing database, not create a
                        ' new one.
                        Me.DialogResult = Windows.Forms.DialogResult.Yes
                    End If
                End If
            End Using

        Else
            MsgBox("Please check your DB File and DB log file paths.", MsgBoxStyle.Information, "Invalid File Path")
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub notifyIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles notifyIcon.MouseDoubleClick
        ' A double-click, an alert button or an alert link all restore the form the same way,
        ' which also stops further alerts from ShowAlert.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub alertWindow_AlertButtonClicked(sender As Object, e As Infragistics.Win.Misc.AlertButtonClickedEventArgs) Handles alertWindow.AlertButtonClicked
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = FormWindowState.Normal
    End Sub
    Private Sub alertWindow_DesktopAlertLinkClicked(sender As Object, e As Infragistics.Win.Misc.DesktopAlertLinkClickedEventArgs) Handles alertWindow.DesktopAlertLinkClicked
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = FormWindowState.Normal
    End Sub
    Private Sub ShowAlert()
        ' Alerts appear only while the form is not in Normal state, so a restored form does not
        ' get repeated pop-ups.
        If Not Me.WindowState = FormWindowState.Normal Then
            windowDatabaseLostAlertInfo = alertWindow.Show("Quote Manager", "System can not connect to Database !")
        End If
    End Sub

    Private Delegate Sub MakeDelegate()

    Private Sub OnTimedDesktopAlert()
        Try
            ' The timer is stopped while the alert is shown, so a slow Invoke cannot overlap the
            ' next tick, and it restarts afterwards for another 30 seconds.
            timerDatabaseLostAlert.Stop()
            If (dateTimeSnoozedUntil < Date.Now) Then
                Dim dg As MakeDelegate
                dg = AddressOf ShowAlert
                ' Elapsed runs on a thread-pool thread, and Invoke moves the ShowAlert call to the
                ' form's UI thread.
                Me.Invoke(dg) '' Add thread safety
            End If
            timerDatabaseLostAlert.Start()
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub

    Private Sub btnMinimize_Click(sender As System.Object, e As System.EventArgs) Handles btnMinimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub frmDatabaseConnectionLost_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' View-only forms create no timer, so they leave the shared one alone.
        If Not m_blnViewOnly AndAlso timerDatabaseLostAlert IsNot Nothing Then
            timerDatabaseLostAlert.Stop()
            ' Disposing the shared timer ends its alerts, and the next non-view-only form to load
            ' creates a new one.
            timerDatabaseLostAlert.Dispose()
        End If
    End Sub
End Class
