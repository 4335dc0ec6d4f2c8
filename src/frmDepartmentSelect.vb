''' <summary>
''' Lets the user pick a department from a filtered grid and passes the choice back through
''' g_lngDepartmentID before closing. Loading fills the grid with no filter; explorer bar items
''' select the active row, open frmDepartmentEdit to add a department, or close the form. After a
''' successful add, the grid is refilled and reselects whatever ID g_lngDepartmentID then holds.
''' </summary>
Public Class frmDepartmentSelect

    Private Sub PopulateDG(strDepartmentCode As String, strDepartmentName As String)

        Dim ds As DataSet

        Try

            ds = clsDatabaseFunctions.DepartmentGetDataset(strDepartmentCode, strDepartmentName)

            uspGrid.Populate(ds)

            ' The navigation control is shown only when the query returned rows.
            If ds.Tables(0).Rows.Count > 0 Then
                gridNav.Visible = True
            Else
                gridNav.Visible = False
            End If

            gridNav.MyGrid = dg

        Catch ex As Exception
            MessageBox.Show("PopulateDG:" & ex.Message)
        Finally
            If ds IsNot Nothing Then
                ds.Dispose()
            End If
        End Try


    End Sub

    Private Sub dg_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        With dg.DisplayLayout
            ' Columns are set by position, so this depends on the dataset's column order: it needs
            ' at least three columns, one of them named "Department Code".
            .BorderStyle = CType(11, Infragistics.Win.UIElementBorderStyle)
            .Bands(0).Columns(0).Hidden = True
            .Bands(0).Columns(1).Width = 100
            .Bands(0).Columns(2).Width = 150
            .Bands(0).Columns("Department Code").Header.Caption = "Code"
        End With

    End Sub


    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs)

        ' The name box text goes in as the first (code) filter, with an empty name filter.
        PopulateDG(txtName.Text, "")

    End Sub

    Private Sub frmDepartmentSelect_Load(sender As Object, e As EventArgs) Handles Me.Load


        Try

            PopulateDG("", "")

        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

        dg.Focus()

    End Sub


    Private Sub UltraExplorerBar1_ItemClick(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick

        Dim strGroup As String
        Dim strItem As String


        ' Clearing first keeps a previous error from staying on screen after the next action.
        sStatus.Clear()

        Try

            strGroup = e.Item.Group.Text

            If strGroup = "Department" Then

                strItem = e.Item.Text

                Select Case strItem
                    Case "Select"

                        ' With no active row the click does nothing and shows no message.
                        If dg.ActiveRow Is Nothing Then Exit Sub

                        g_lngDepartmentID = uspGrid.SelectedID

                        ' An ID of zero counts as no department chosen, so the form stays open.
                        If g_lngDepartmentID = 0 Then
                            sStatus.ShowError("Select a department.")
                            Exit Sub
                        End If
                        Me.Close()

                    Case "Add New"

                        Dim dr As DialogResult

                        ' Zero is set before the edit form opens; after OK, the value then in the
                        ' global is used to reselect the row.
                        g_lngDepartmentID = 0

                        Using frm As New frmDepartmentEdit
                            dr = frm.ShowDialog()
                        End Using

                        If dr = DialogResult.OK Then

                            ' The refill uses the same filter as a search, so the new row shows
                            ' only if it matches that filter.
                            PopulateDG(txtName.Text, "")
                            uspGrid.SelectedID = g_lngDepartmentID

                        End If

                    Case "Close"
                        Me.Close()
                End Select
            End If

        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

    End Sub
End Class
