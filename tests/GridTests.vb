' Tests of the Infragistics stand-in (stubs/Infragistics) through the program's own forms: a list form's
' grid filled from a DataSet by its UgSelectionPreserve, the selection kept across a reload, and a combo
' bound by ValueMember. No database is needed: the forms are built but not shown (showing them would run
' their Load handlers, which read the database), and the DataSets have the columns of the program's queries.
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid

Public Class GridTests

    ''' <summary>Rows shaped like clsDatabaseFunctions.UsersGetDataset's result (UserID, UserName,
    ''' UserPassword, PrivilegeDescription, PrivilegeID, UserIsActive).</summary>
    Private Shared Function UsersData(ByVal ParamArray users() As KeyValuePair(Of Integer, String)) As DataSet
        Dim ds As New DataSet()
        Dim t As DataTable = ds.Tables.Add("Table")
        t.Columns.Add("UserID", GetType(Integer))
        t.Columns.Add("UserName", GetType(String))
        t.Columns.Add("UserPassword", GetType(String))
        t.Columns.Add("PrivilegeDescription", GetType(String))
        t.Columns.Add("PrivilegeID", GetType(Integer))
        t.Columns.Add("UserIsActive", GetType(Boolean))
        For Each u As KeyValuePair(Of Integer, String) In users
            t.Rows.Add(u.Key, u.Value, "secret " & u.Value, "Staff", 2, True)
        Next
        Return ds
    End Function

    Private Shared Function User(ByVal id As Integer, ByVal name As String) As KeyValuePair(Of Integer, String)
        Return New KeyValuePair(Of Integer, String)(id, name)
    End Function

    ''' <summary>The DataGridView inside the grid: what is on the screen.</summary>
    Private Shared Function Screen(ByVal grid As UltraGrid) As DataGridView
        Return grid.Controls.OfType(Of DataGridView)().Single()
    End Function

    Private Shared Function VisibleHeaders(ByVal dgv As DataGridView) As String()
        Return dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.HeaderText).ToArray()
    End Function

    ''' <summary>A click on a button, as the user makes it (the form is not shown, so PerformClick
    ''' would not fire).</summary>
    Private Shared Sub ClickButton(ByVal button As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(button, New Object() {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ListFormShowsTheRowsAndHidesWhatItsLayoutHides()
        Using f As New frmUsersView()
            ' As frmUsersView.PopulateDG does with the database's DataSet.
            f.uspGrid.Populate(UsersData(User(1, "alice"), User(2, "bob"), User(3, "carol")))
            f.gridNav.MyGrid = f.dg

            Assert.Equal(3, f.dg.Rows.Count)
            Dim columns As ColumnsCollection = f.dg.DisplayLayout.Bands(0).Columns
            Assert.True(columns("UserID").Hidden)
            Assert.True(columns("PrivilegeID").Hidden)
            Assert.True(columns("UserPassword").Hidden)
            Assert.False(columns("UserName").Hidden)
            Assert.Equal("Privilege", columns("PrivilegeDescription").Header.Caption)
            Assert.Equal("bob", CStr(f.dg.Rows(1).Cells("UserName").Value))

            Dim dgv As DataGridView = Screen(f.dg)
            Assert.Equal(3, dgv.Rows.Count)
            Assert.Equal(New String() {"UserName", "Privilege", "Is Active?"}, VisibleHeaders(dgv))
            Assert.Equal("carol", CStr(dgv.Rows(2).Cells("UserName").Value))
            Assert.False(dgv.Columns("UserPassword").Visible)

            ' The navigator under the grid activated the first row.
            Assert.Equal(0, f.dg.ActiveRow.Index)
            Assert.Equal("1 of 3", f.gridNav.txtGridLocation.Text)
            Assert.Equal(1L, f.uspGrid.SelectedID)
        End Using
    End Sub

    <Fact>
    Public Sub UgSelectionPreserveKeepsTheChosenRowAcrossAReload()
        Using f As New frmUsersView()
            f.uspGrid.Populate(UsersData(User(1, "alice"), User(2, "bob"), User(3, "carol")))
            f.gridNav.MyGrid = f.dg
            Dim dgv As DataGridView = Screen(f.dg)

            ' The navigator's Next button moves the active row; the remembered ID follows it.
            ClickButton(f.gridNav.btnGridNext)
            Assert.Equal(1, f.dg.ActiveRow.Index)
            Assert.Equal(2L, f.uspGrid.SelectedID)
            Assert.Equal("2 of 3", f.gridNav.txtGridLocation.Text)

            ' A click on carol's row in the grid.
            dgv.CurrentCell = dgv.Rows(2).Cells("UserName")
            Assert.Equal(3L, f.uspGrid.SelectedID)
            Assert.Equal(3, CInt(f.dg.ActiveRow.Cells("UserID").Value))

            ' Reloaded with a new user sorted ahead of her: carol is still the chosen row.
            f.uspGrid.Populate(UsersData(User(4, "aaron"), User(1, "alice"), User(2, "bob"), User(3, "carol")))
            f.gridNav.MyGrid = f.dg
            Assert.Equal(3L, f.uspGrid.SelectedID)
            Assert.Equal(3, f.dg.ActiveRow.Index)
            Assert.Equal("carol", CStr(f.dg.ActiveRow.Cells("UserName").Value))
            Dim selected As List(Of UltraGridRow) = f.dg.Selected.Rows.Cast(Of UltraGridRow)().ToList()
            Assert.Single(selected)
            Assert.Same(f.dg.ActiveRow, selected(0))
            Assert.Equal("4 of 4", f.gridNav.txtGridLocation.Text)
            Assert.Equal(3, dgv.CurrentCell.RowIndex)
            Assert.True(dgv.Rows(3).Selected)

            ' Reloaded without her: the selection is forgotten and the navigator starts at the top.
            f.uspGrid.Populate(UsersData(User(4, "aaron"), User(1, "alice")))
            Assert.Equal(0L, f.uspGrid.SelectedID)
            Assert.Empty(f.dg.Selected.Rows.Cast(Of UltraGridRow)())
            f.gridNav.MyGrid = f.dg
            Assert.Equal(0, f.dg.ActiveRow.Index)
            Assert.Equal(4L, f.uspGrid.SelectedID)
        End Using
    End Sub

    <Fact>
    Public Sub ComboBoundByValueMemberGivesTheChosenKey()
        Using f As New frmUserEdit()
            Dim ds As New clsDsxPrivileges()
            ds.xPrivileges.Rows.Add(5L, 1, "Administrator")
            ds.xPrivileges.Rows.Add(7L, 2, "Standard User")
            ds.xPrivileges.Rows.Add(9L, 3, "Read Only")
            Dim selections As Integer = 0
            AddHandler f.cboUserPrivilege.RowSelected, Sub(s, e) selections += 1

            ' As frmUserEdit.PopulatePrivilegeCombo does with the database's DataSet.
            f.cboUserPrivilege.DataSource = ds
            f.cboUserPrivilege.DisplayMember = "PrivilegeDescription"
            f.cboUserPrivilege.ValueMember = "PrivilegeID"
            f.cboUserPrivilege.DataBind()

            ' Its InitializeLayout hid the key columns; nothing is chosen yet, which the form's
            ' validation reports as "Privilege level required."
            Dim columns As ColumnsCollection = f.cboUserPrivilege.DisplayLayout.Bands(0).Columns
            Assert.True(columns(0).Hidden)
            Assert.True(columns(1).Hidden)
            Assert.False(columns(2).Hidden)
            Assert.Equal(3, f.cboUserPrivilege.Rows.Count)
            Assert.Null(f.cboUserPrivilege.ActiveRow)

            ' The user picks the second entry of the list.
            f.cboUserPrivilege.SelectedIndex = 1
            Assert.NotNull(f.cboUserPrivilege.ActiveRow)
            Assert.Equal(7L, CLng(f.cboUserPrivilege.Value))
            Assert.Equal("Standard User", f.cboUserPrivilege.Text)
            Assert.Equal(1, selections)

            ' Set in code, as frmUserEdit.PopulateData does with the user's PrivilegeID.
            f.cboUserPrivilege.Value = 9L
            Assert.Equal("Read Only", f.cboUserPrivilege.Text)
            Assert.Equal(9L, CLng(f.cboUserPrivilege.ActiveRow.Cells("PrivilegeID").Value))
            Assert.Equal(2, selections)

            ' Text naming no entry leaves nothing chosen.
            f.cboUserPrivilege.Text = "Nobody"
            Assert.Null(f.cboUserPrivilege.ActiveRow)
            Assert.Equal(3, selections)

            ' Text naming an entry chooses it.
            f.cboUserPrivilege.Text = "Administrator"
            Assert.Equal(5L, CLng(f.cboUserPrivilege.Value))
            Assert.Equal(4, selections)
        End Using
    End Sub

End Class
