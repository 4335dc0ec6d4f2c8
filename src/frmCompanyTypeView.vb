' Lists company types in a grid, filtered by the search box text, and lets the user add, edit or
' hide them. Every refresh goes through PopulateDG, which fetches a dataset and hands it to
' uspGrid. Add and Edit pass the chosen ID to the edit dialog through the shared
' g_lngCompanyTypeID. Add reads that ID back afterwards to select the new row.
Imports clsDbxCompanyTypes
Imports clsDatabaseFunctions

Public Class frmCompanyTypeView

    Private Sub frmCompanyTypeView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateDG("", True)
    End Sub
    Private Sub PopulateDG(strType As String, boolShow As Boolean)
        Dim ds As DataSet
        ds = CompanyTypeGetDataset(strType, boolShow)
        uspGrid.Populate(ds)
        ' gridNav is pointed at dg again after every reload.
        gridNav.MyGrid = dg
    End Sub


    Private Sub dg_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        With dg.DisplayLayout
            .BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched

            With .Bands(0)
                .Columns("CompanyTypeID").Hidden = True
                .Columns("CompanyTypeShow").Hidden = True
                .Columns("CompanyTypeName").Header.Caption = "Type"
            End With

        End With
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        PopulateDG(txtType.Text, True)
        dg.Focus()
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Select Case e.Item.Text
            Case "Add New"
                ' Zero is set before the dialog opens. After OK, whatever ID the global then holds
                ' is selected in the reloaded grid.
                g_lngCompanyTypeID = 0

                Using f As New frmCompanyTypeEdit
                    ' Any result but OK exits before the reload, so the grid stays as it was.
                    If f.ShowDialog <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                End Using

                PopulateDG(txtType.Text, True)
                uspGrid.SelectedID = g_lngCompanyTypeID

            Case "Edit"
                ' SelectedID is read only when a row is active.
                If dg.ActiveRow Is Nothing Then Exit Sub

                g_lngCompanyTypeID = uspGrid.SelectedID

                Using f As New frmCompanyTypeEdit
                    If f.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                End Using

                PopulateDG(txtType.Text, True)

            Case "Delete"
                If MsgBox("Are you sure you want to delete this company type?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Deleting Company Type") <> MsgBoxResult.Yes Then Exit Sub
                Try
                    ' Nothing is removed here: the type is updated with a show flag of False. A
                    ' failure goes to ExceptionHandler and skips the reload.
                    clsDbxCompanyTypes.Update(uspGrid.SelectedID, ParamCompanyTypeShow(False))
                    PopulateDG(txtType.Text, True)
                Catch ex As Exception
                    ExceptionHandler(ex)
                End Try

        End Select
    End Sub

End Class
