' Configuration dialog that shows the company logo path, the two e-mail template selections and
' the BCC options from global settings, and writes edits back to them. Load copies the globals
' into the controls. The browse buttons update the template globals as soon as a template is
' picked. Save And Close copies the text boxes into the globals, mirrors every value into
' g_AppSettings and persists it. Cancel closes the form only after the user confirms.
Option Explicit On
Option Infer Off

Imports System.Net.Mail
Imports Microsoft.Win32

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Public Class frmConfiguration

#Region "Member Variables"

	'create new security object
	Private m_clsSecurity As New clsSecurity

#End Region

#Region "Form Constructor"

	''' <summary>
	'''   Initializes a new instance of the <see cref="frmConfiguration" /> class.
	''' </summary>
	Public Sub New()

		'This call is required by the Windows Form Designer.
		Me.InitializeComponent()

	End Sub

#End Region

#Region "Class-Module Level Helper Functions/Subroutines"

	Private Sub LoadGeneralTab()

		Me.txtGeneralCompanyLogoFile.Text = g_strCompanyLogoFilePath
		Me.txtEmailTemplate.Text = g_strEmailTemplateName
		Me.txtEmailFollowupTemplate.Text = g_strEmailFollowupTemplateName

	End Sub

	''' <summary>
	''' Template names and IDs are read from the globals, not the text boxes, because the browse
	''' handlers already stored them when a template was chosen.
	''' </summary>
	Private Sub SaveGeneralTab()

		' Trimmed so leading or trailing spaces typed into the box never reach the saved path.
		g_strCompanyLogoFilePath = Me.txtGeneralCompanyLogoFile.Text.Trim

		g_AppSettings.CompanyLogoFilePath = g_strCompanyLogoFilePath
		g_AppSettings.EmailTemplateID = g_intEmailTemplateID
		g_AppSettings.EmailTemplateName = g_strEmailTemplateName
		g_AppSettings.EmailFollowupTemplateID = g_intEmailFollowupTemplateID
		g_AppSettings.EmailFollowupTemplateName = g_strEmailFollowupTemplateName

	End Sub

	Private Sub btnGeneralBrowseLogoFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGeneralBrowseLogoFile.Click

		With Me.OpenFileDialog1

			.Filter = "Image files|*.png;*.jpg|All files|*.*"

			'set the default filename to empty string
			.FileName = ""
			.Multiselect = False

			If .ShowDialog = Windows.Forms.DialogResult.OK Then

				Me.txtGeneralCompanyLogoFile.Text = .FileName

			End If

		End With

	End Sub

	Private Sub LoadOptionsTab()

		Me.txtOptionBccEmail.Text = g_strBCCEmailAddress
		Me.chkOptionEnableBccEmail.Checked = g_blnEnableBCCEmail

	End Sub

	Private Sub SaveOptionsTab()

		g_blnEnableBCCEmail = Me.chkOptionEnableBccEmail.Checked
		' Saved even when BCC is disabled, so the address is kept for when the option is turned
		' back on.
		g_strBCCEmailAddress = Me.txtOptionBccEmail.Text.Trim

		g_AppSettings.EnableBCCEmail = g_blnEnableBCCEmail
		g_AppSettings.BCCEmailAddress = g_strBCCEmailAddress

	End Sub

	Private Sub chkOptionEnableBccEmail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOptionEnableBccEmail.CheckedChanged

		' The address box is editable only while BCC is enabled.
		Me.txtOptionBccEmail.Enabled = Me.chkOptionEnableBccEmail.Checked

	End Sub

#End Region

	Private Sub frmConfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Try

			Me.LoadGeneralTab()
			Me.LoadOptionsTab()

		Catch ex As Exception

			MessageBox.Show(ex.Message, "Error")

		End Try

	End Sub

#Region "Toolbar Events"

	Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

		Const C_CANCEL As String = "Cancel"

		Try

			' Matched against the toolbar tool keys; any other tool click falls through and does
			' nothing.
			Select Case e.Tool.Key

				Case "Save And Close"

					' Both tabs must be copied into g_AppSettings before SaveSettings runs, or
					' stale values would be persisted. If SaveSettings throws, the globals are
					' already updated but the form stays open and shows the error.
					Me.SaveGeneralTab()
					Me.SaveOptionsTab()

					g_AppSettings.SaveSettings()

					' On a modally shown form, setting DialogResult closes it and returns OK to
					' the caller.
					Me.DialogResult = DialogResult.OK

				Case C_CANCEL

					'prompt user to continue
					If MessageBox.Show("Are you sure you want to continue?", C_CANCEL, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

						' Answering No leaves the form open with edits intact.
						Me.DialogResult = DialogResult.Cancel

					End If

			End Select

		Catch ex As Exception

			'show error message
			MessageBox.Show(ex.Message, "Error")

		End Try

	End Sub

#End Region

	Private Sub btnGeneralBrowseEmailTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGeneralBrowseEmailTemplate.Click

		Using frmMessageTemplate As New frmMessageTemplateView(FormMode.Select, g_enumMessageTemplate.EmailTemplate)

			If frmMessageTemplate.ShowDialog = Windows.Forms.DialogResult.OK Then

				Me.txtEmailTemplate.Text = frmMessageTemplate.MessageTemplateName()

				g_strEmailTemplateName = Me.txtEmailTemplate.Text
				g_intEmailTemplateID = frmMessageTemplate.MessageTemplateID

			End If

		End Using

	End Sub

	Private Sub btnGeneralBrowseFollowupTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGeneralBrowseFollowupTemplate.Click

		Using frmMessageTemplate As New frmMessageTemplateView(FormMode.Select, g_enumMessageTemplate.EmailTemplate)

			If frmMessageTemplate.ShowDialog = Windows.Forms.DialogResult.OK Then

				Me.txtEmailFollowupTemplate.Text = frmMessageTemplate.MessageTemplateName()

				' Unlike the other browse handler, the name is read from the dialog again rather
				' than from the text box; both hold the same value.
				g_strEmailFollowupTemplateName = frmMessageTemplate.MessageTemplateName
				g_intEmailFollowupTemplateID = frmMessageTemplate.MessageTemplateID

			End If

		End Using

	End Sub

End Class
