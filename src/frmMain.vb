' Main MDI window of the application. On load it fills the status strip with the user, version,
' server and database, then opens the Quotes page. Both startup and explorer-bar clicks go through
' SetSelectedItem. It finds the group and item by key and calls ShowPage, which opens the matching
' child form through SetDisplayedForm. It then expands the group and moves the highlight, which is
' tracked in m_uebiLastItem. Toolbar clicks are dispatched by tool key to dialogs or to the menu
' handlers, and the status strip is reloaded after dialogs that may change the user or connection.
Imports Infragistics.Win.UltraWinToolbars

Public Class frmMain

#Region "Private Methods"

    ''' <summary>
    ''' Reads the global login name and app settings each time it runs. It is called again after the
    ''' database, configuration and login dialogs return OK, so the labels pick up any changed
    ''' values.
    ''' </summary>
    Private Sub LoadStatusStrip()

        tssUser.Text = "User: " & g_strLoggedInUsername
        tssVersion.Text = "Version: " & System.Windows.Forms.Application.ProductVersion
        tssServerName.Text = "Server Name: " & g_AppSettings.SQLServerName
        tssDBName.Text = "Database: " & g_AppSettings.SQLDBName

    End Sub

    ''' <summary>
    ''' Clears the select-box image from the previously highlighted item before setting it on the
    ''' new one, so at most one item shows it. Passing Nothing only clears the old highlight.
    ''' </summary>
    Private Sub SetHighlightedItem(ByVal uebiItem As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem)

        If m_uebiLastItem IsNot Nothing Then
            m_uebiLastItem.Settings.AppearancesLarge.Appearance.ImageBackground = Nothing
        End If
        m_uebiLastItem = uebiItem
        If uebiItem IsNot Nothing Then
            uebiItem.Settings.AppearancesLarge.Appearance.ImageBackground = My.Resources.SelectBox
        End If

    End Sub

#End Region

#Region " Public Methods " ' -----------------------------------------

    ''' <summary>
    ''' Matches the group key first and then the item key, so the same item key in two groups is
    ''' told apart. For example, ("Maintenance", "Companies") skips the Quotation group's
    ''' "Companies" item. The search stops at the first matching item even when ShowPage returns
    ''' False. If no group or item matches, nothing is shown or highlighted.
    ''' </summary>
    Public Sub SetSelectedItem(ByVal strGroupKey As String, ByVal strItemKey As String)

        For Each uebgGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup In Me.uebLeftMenu.Groups
            If uebgGroup.Key = strGroupKey Then
                For Each uebiItem As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem In uebgGroup.Items
                    If uebiItem.Key = strItemKey Then
                        ' Only a successful ShowPage expands the group and moves the highlight.
                        If ShowPage(uebgGroup, uebiItem) Then
                            uebgGroup.Expanded = True
                            Me.SetHighlightedItem(uebiItem)
                        End If
                        Exit Sub
                    End If
                Next
            End If
        Next

    End Sub

    Private Sub SetDisplayedForm(ByRef frmForm As Form, Optional ByVal blnShowModal As Boolean = False)

        ' MdiParent must be set before Show so the child opens inside this window rather than as a
        ' separate top-level form.
        frmForm.MdiParent = Me  ' set parent
        frmForm.Show()  ' show form
        ' Focus brings an already open child back to the front.
        frmForm.Focus() ' Get the form to the front

    End Sub

#End Region ' ---------------------------------------------------------

#Region " Private Properties " ' --------------------------------------

    Private m_frmDisplayedForm As Form
    ''' <summary>
    ''' The currently highlighted explorer-bar item, kept so its highlight can be removed on the
    ''' next selection. It stays Nothing until the first selection.
    ''' </summary>
    Private m_uebiLastItem As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
    Private m_intLoadingAnimation As Integer
    Private m_dtLastUpdateCheck As DateTime

#End Region ' ---------------------------------------------------------

#Region " Form event handlers " ' -------------------------------------

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = My.Application.Info.Title

        'Setup Status strip
        Me.LoadStatusStrip()

        ' Opens the Quotes page on startup, using the same selection path as a menu click.
        Me.SetSelectedItem("Quotation", "Quotes")

    End Sub

#End Region ' ---------------------------------------------------------

#Region " Menu event handlers " ' -------------------------------------

    Private Sub mnuFileDBSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' When CheckFirstTimeRun returns False, the main window closes.
        Dim blnRetry As Boolean = CheckFirstTimeRun(True)
        If Not blnRetry Then Me.Close()

    End Sub

    Private Sub mnuFileLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The logout flag is set before Close, so it is already set while the window is closing.
        ApplicationVariables.g_blnRequestLogout = True
        Me.Close()

    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub mnuHelpActivateSoftware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The licence-request flag is set before the licensing dialog opens.
        ApplicationVariables.g_blnLicRequested = True
        Dim frmLicense As New frmLicensing
        frmLicense.ShowDialog()

    End Sub

    Private Sub mnuHelpCheckForUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        clsUpdateManager.ShowCheckForUpdateForm()

    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim fab As New frmAboutBox
        fab.ShowDialog()

    End Sub

#End Region ' ---------------------------------------------------------

#Region " Control event handlers " ' ----------------------------------

    Private Sub uebLeftMenu_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles uebLeftMenu.ItemClick

        ' Routes the click through SetSelectedItem using the clicked item's own group key.
        Me.SetSelectedItem(e.Item.Group.Key, e.Item.Key)

    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        ' Any exception raised while handling a tool is shown as a message box instead of leaving
        ' this handler.
        Try

            Select Case e.Tool.Key

                Case "Database"

                    ' Using disposes the modal dialog once it is closed. The status strip is
                    ' refreshed only when the dialog returns OK.
                    Using frmDBConfg As New frmDatabaseConfiguration()
                        If frmDBConfg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            LoadStatusStrip()
                        End If
                    End Using

                Case "Configuration"

                    Using form As New frmConfiguration()
                        If form.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            LoadStatusStrip()
                        End If
                    End Using

                Case "Database Setup"
                    ' These keys reuse the menu handlers, so toolbar and menu actions behave the
                    ' same way.
                    mnuFileDBSettings_Click(sender, e)

                Case "Activate Software"
                    mnuHelpActivateSoftware_Click(sender, e)

                Case "Check For Updates"
                    mnuHelpCheckForUpdates_Click(sender, e)

                Case "About"
                    mnuHelpAbout_Click(sender, e)

                Case "Exit"
                    mnuFileExit_Click(sender, e)

                Case "Logout"
                    ' Unlike mnuFileLogout_Click, this path keeps the main window open and does
                    ' not set the logout flag. It asks for confirmation, shows the login dialog
                    ' with True, and refreshes the status strip on OK so the new user is shown.
                    If MessageBox.Show("Are you sure you want to continue?", "Logging out", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        Using frmLogin As New frmLogin(True)
                            If frmLogin.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                Me.LoadStatusStrip()

                            End If
                        End Using
                    End If

            End Select

        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Error")

        End Try

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Chooses the child form with a nested Select, first by group key and then by item key. Some
    ''' pages appear under two groups and open the same form: Companies in Quotation and
    ''' Maintenance, and the privilege view in Maintenance and Administration.
    ''' </summary>
    Private Function ShowPage(ByVal uebgGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup, ByVal uebiItem As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem) As Boolean

        Select Case uebgGroup.Key
            Case "Quotation"
                Select Case uebiItem.Key
                    Case "Quotes"
                        SetDisplayedForm(frmQuoteView)
                    Case "Items"
                        SetDisplayedForm(frmItemView)
                    Case "Companies"
                        SetDisplayedForm(frmCompanyView)
                End Select
            Case "Reports"
                Select Case uebiItem.Key
                    Case "Report Quote"
                        SetDisplayedForm(frmReportQuote)
                    Case "Report Referral"
                        SetDisplayedForm(frmReportReferral)
                    Case "Report Quote By Employee"
                        SetDisplayedForm(frmReportQuoteByEmployee)
                    Case "Quote Conversion Timeframe"
                        SetDisplayedForm(frmReportConversionTimeframe)
                    Case "Quote Forecast"
                        SetDisplayedForm(frmReportForecast)
                End Select
            Case "Maintenance"
                Select Case uebiItem.Key
                    Case "Companies"
                        SetDisplayedForm(frmCompanyView)
                    Case "Privileges"
                        SetDisplayedForm(frmPrivilegeView)
                    Case "Departments"
                        SetDisplayedForm(frmDepartmentView)
                    Case "Salutation"
                        SetDisplayedForm(frmSalutationView)
                    Case "Defaults"
                        SetDisplayedForm(frmDefaultView)
                    Case "Company Type"
                        SetDisplayedForm(frmCompanyTypeView)
                    Case "Attachment Type"
                        SetDisplayedForm(frmAttachmentTypeView)
                    Case "Item Type"
                        SetDisplayedForm(frmItemTypeView)
                    Case "Message Template"
                        SetDisplayedForm(frmMessageTemplateView)
                End Select
            Case "Administration"
                Select Case uebiItem.Key
                    Case "Users"
                        SetDisplayedForm(frmUsersView)
                    Case "User Privileges"
                        SetDisplayedForm(frmPrivilegeView)
                End Select
        End Select
        ' True is returned for every key, including keys with no matching Case where no form was
        ' opened, so the caller still expands and highlights the item.
        Return True

    End Function

#End Region

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

End Class
