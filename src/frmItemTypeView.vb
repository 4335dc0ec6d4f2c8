' Lists item types in a grid filtered by name, with add, edit and delete driven from an explorer
' bar and row double-clicks. Editing goes through the modal frmItemTypeEdit, which is told which
' record to use through the shared ApplicationVariables.g_lngItemTypeID. That ID must be set
' before the dialog is created. The grid is reloaded only when the dialog returns OK.
Option Explicit On
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinListBar

Public Class frmItemTypeView


#Region "Declarations"
    Dim m_frmParent As Form
#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds a LIKE parameter from strType and loads the matching rows into uspGrid. It then
    ''' points gridNav at dg again so navigation follows the reloaded grid.
    ''' </summary>
    Private Sub PopulateDG(Optional ByVal strType As String = "")
        Dim ds As DataSet
        ds = clsDbqItemType.GetDataSetLike(New SqlClient.SqlParameter() {clsDbqItemType.LikeParamItemTypeName(strType)})
        uspGrid.Populate(ds)
        gridNav.MyGrid = dg
        dg.Focus()

    End Sub


#End Region

#Region "Event Handlers"
    Private Sub dg_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles dg.DoubleClickRow
        ' The selected row's ID goes into the shared variable before the edit dialog opens, so the
        ' dialog works on that row.
        ApplicationVariables.g_lngItemTypeID = uspGrid.SelectedID
        Dim DlgResult As DialogResult
        Using Ifm As New frmItemTypeEdit
            DlgResult = Ifm.ShowDialog
        End Using
        If DlgResult = Windows.Forms.DialogResult.OK Then
            PopulateDG()
        End If
    End Sub

    Private Sub dg_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = UIElementBorderStyle.Rounded4
        ' Column 0 is hidden, leaving ItemTypeName, with its own caption, as the visible field.
        dg.DisplayLayout.Bands(0).Columns(0).Hidden = True
        dg.DisplayLayout.Bands(0).Columns("ItemTypeName").Header.Caption = "Item Type"
    End Sub

    Private Sub frmItemTypeView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateDG()
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(sender As Object, e As UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Select Case e.Item.Text
            Case "Add New"
                ' Add New clears the shared ID to 0 before opening the same edit dialog used for
                ' Edit.
                ApplicationVariables.g_lngItemTypeID = 0
                Dim DlgResult As DialogResult
                Using Ifm As New frmItemTypeEdit
                    DlgResult = Ifm.ShowDialog
                End Using
                If DlgResult = Windows.Forms.DialogResult.OK Then
                    PopulateDG()
                    ' After the reload, the shared ID is read back to select the matching row.
                    uspGrid.SelectedID = ApplicationVariables.g_lngItemTypeID
                    Exit Sub
                End If
            Case "Edit"
                ' Edit and Delete do nothing without an active row.
                If dg.ActiveRow Is Nothing Then Exit Sub
                ApplicationVariables.g_lngItemTypeID = uspGrid.SelectedID
                Dim DlgResult As DialogResult
                Using Ifm As New frmItemTypeEdit
                    DlgResult = Ifm.ShowDialog
                End Using
                If DlgResult = Windows.Forms.DialogResult.OK Then
                    PopulateDG()
                    Exit Sub
                End If

            Case "Delete"
                If dg.ActiveRow Is Nothing Then Exit Sub
                If MsgBox("Are you sure you want to delete this item type?", CType(vbYesNo + vbQuestion, MsgBoxStyle), "Delete Item Type") = MsgBoxResult.Yes Then
                    Try
                        ' If Delete throws, PopulateDG is skipped and the grid keeps its old rows.
                        clsDbqItemType.Delete(uspGrid.SelectedID)
                        PopulateDG()
                    Catch ex As Exception
                        ExceptionHandler(ex)

                    End Try

                End If
        End Select
    End Sub
#End Region

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        PopulateDG(txtType.Text)
        dg.Focus()
    End Sub
End Class
