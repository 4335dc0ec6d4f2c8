' Lists configuration entries filtered by the key, value and PC text boxes, and opens an edit
' dialog to add or change entries. PopulateDG is the one refresh path: form load, search and every
' explorer-bar click reload the grid using the current filter text. The edit dialog is told which
' entry to open through the shared ApplicationVariables.g_strConfigurationKey, which is set before
' the dialog is created.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
Imports Infragistics.Win

Public Class frmConfigurationView
    Private Sub PopulateDG(ByVal strKey As String, ByVal strValue As String, ByVal strPC As String)
        Dim objDS As DataSet
        objDS = clsDatabaseFunctions.ConfigurationGetDataset(strKey, strValue, strPC)
        uspGrid.Populate(objDS)
        ' Only the first table of the dataset counts; the navigator is hidden when the filter
        ' matches no rows.
        If objDS.Tables(0).Rows.Count > 0 Then
            gridNav.Visible = True
        Else
            gridNav.Visible = False
        End If
        ' The navigator is re-bound to the grid on every refresh, not just when it is shown.
        gridNav.MyGrid = dg
        dg.Focus()
    End Sub

    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        ' Setting these widths needs at least three columns in band 0.
        dg.DisplayLayout.Bands(0).Columns(0).Width = 100
        dg.DisplayLayout.Bands(0).Columns(1).Width = 100
        dg.DisplayLayout.Bands(0).Columns(2).Width = 100
    End Sub

    Private Sub frmConfigurationView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateDG(txtKey.Text, txtValue.Text, txtPC.Text)
        dg.Focus()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDG(txtKey.Text, txtValue.Text, txtPC.Text)
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Select Case e.Item.Text
            Case "Insert"
                ApplicationVariables.g_strConfigurationKey = "" 'Create new
                Using editconfig As New frmConfigurationEdit
                    Select Case editconfig.ShowDialog()
                        Case Windows.Forms.DialogResult.OK
                            PopulateDG(txtKey.Text, txtValue.Text, txtPC.Text)
                        Case Else
                    End Select
                End Using
            Case "Update"
                If dg.ActiveRow Is Nothing Then Exit Sub
                ' Column 0 of the active row holds the key sent to the edit dialog.
                Dim result = dg.ActiveRow.Cells(0).Value
                Try
                    ApplicationVariables.g_strConfigurationKey = CStr(result)
                Catch Ex As Exception
                    ' If the cell cannot be turned into a string, the empty key is used, the same
                    ' one Insert uses.
                    ApplicationVariables.g_strConfigurationKey = ""
                End Try
                Using fEdit As New frmConfigurationEdit
                    fEdit.ShowDialog()
                End Using
            Case "Delete"
                MsgBox("Configuration settings can not be deleted.", MsgBoxStyle.Critical, "Delete Configuration")
        End Select
        ' Runs after every item click, including Delete and unmatched item texts. An Insert closed
        ' with OK reloads twice.
        PopulateDG(txtKey.Text, txtValue.Text, txtPC.Text)
    End Sub
End Class
