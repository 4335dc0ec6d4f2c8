' Tests of the program's list forms with the Infragistics stand-in (stubs/Infragistics): the selection that
' UgSelectionPreserve keeps across a reload (the form built but not shown, filled from a DataSet with the
' columns of the program's query), and the Defaults view's grid filled by its own Load from the SQL Server
' stand-in (SqlServerFixture), with its layout's columns; and the edit forms of the lookup lists, whose
' "Active" box shows the row's own flag, so an untouched save keeps it, and which refuse a name or level
' another row already has.
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid

Public Class GridTests
    Implements IClassFixture(Of SqlServerFixture)

    Public Sub New(ByVal fixture As SqlServerFixture)
        g_strConnectionString = fixture.ConnectionString
    End Sub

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

    ''' <summary>A click on a button, as the user makes it (the form is not shown, so PerformClick
    ''' would not fire).</summary>
    Private Shared Sub ClickButton(ByVal button As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(button, New Object() {EventArgs.Empty})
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
    Public Sub DefaultsViewShowsASavedDefaultUnderKeyAndValue()
        Dim strKey As String = Unique("GridTest")
        clsDbxDefaults.Insert(strKey, "Value of " & strKey)

        ' Shown as the menu shows it: its Load fills the grid (PopulateDG, uspGrid.Populate).
        Using f As New frmDefaultView()
            f.Show()
            Application.DoEvents()

            Dim columns As ColumnsCollection = f.dg.DisplayLayout.Bands(0).Columns
            Dim colKey As UltraGridColumn = columns.Cast(Of UltraGridColumn)().Single(Function(c) c.Header.Caption = "Key")
            Dim colValue As UltraGridColumn = columns.Cast(Of UltraGridColumn)().Single(Function(c) c.Header.Caption = "Value")
            Dim rowSaved As UltraGridRow = f.dg.Rows.Cast(Of UltraGridRow)().Single(Function(r) Convert.ToString(r.Cells(colKey.Key).Value) = strKey)
            Assert.Equal("Value of " & strKey, Convert.ToString(rowSaved.Cells(colValue.Key).Value))
            Assert.True(columns("DefaultID").Hidden)
            Assert.False(colKey.Hidden)
            Assert.False(colValue.Hidden)
        End Using
    End Sub

    ''' <summary>Shows an edit form, as its list does, and saves it untouched.</summary>
    Private Shared Sub SaveUnchanged(ByVal frm As Form, ByVal btnSave As Control)
        frm.Show()
        Application.DoEvents()
        ClickButton(btnSave)
    End Sub

    <Fact>
    Public Sub LookupEditFormsSavedUntouchedKeepAnInactiveRowInactive()
        ' The start loads the program's default rows (stage 1 among them) before any list is edited.
        GetType(frmLogin).Assembly.GetType("mdlStartUp").GetMethod("LoadProgramDefaults", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
        Dim lngPaymentID As Long = clsDbqPayment.Insert(Unique("Payment"), False)
        g_lngPaymentID = lngPaymentID
        Using f As New frmPaymentAddEdit()
            SaveUnchanged(f, f.btnSaveExit)
        End Using
        Assert.False(clsDbqPayment.GetDataRow(lngPaymentID).PaymentIsActive)

        Dim lngReferralID As Long = clsDbqReferral.Insert(Unique("Referral"), False)
        g_lngReferralID = lngReferralID
        Using f As New frmReferralAddEdit()
            SaveUnchanged(f, f.btnSaveExit)
        End Using
        Assert.False(clsDbqReferral.GetDataRow(lngReferralID).ReferralIsActive)

        Dim lngStageID As Long = clsDbqStage.Insert(Unique("Stage"), False)
        g_lngStageID = lngStageID
        Using f As New frmStageAddEdit()
            SaveUnchanged(f, f.btnSaveExit)
        End Using
        Assert.False(clsDbqStage.GetDataRow(lngStageID).StageIsActive)

        Dim lngLeadTimeID As Long = clsDbqLeadTime.Insert(Unique("weeks "), False)
        Using f As New frmLeadTimeAddEdit(lngLeadTimeID)
            SaveUnchanged(f, f.btnSaveExit)
        End Using
        Assert.False(clsDbqLeadTime.GetDataRow(lngLeadTimeID).LeadTimeIsActive)

        Dim lngWarrantyID As Long = clsDbqWarranty.Insert(Unique("Warranty"), False)
        Using f As New frmWarrantyAddEdit(lngWarrantyID)
            SaveUnchanged(f, f.btnSaveExit)
        End Using
        Assert.False(clsDbqWarranty.GetDataRow(lngWarrantyID).WarrantyIsActive)
    End Sub

    <Fact>
    Public Sub EditFormsRefuseDuplicates()
        ' An existing attachment type renamed to another type's name is not saved.
        Dim strTaken As String = Unique("Brochure ")
        clsDbxAttachmentType.Insert(strTaken)
        Dim strOwn As String = Unique("Drawing ")
        g_lngAttachmentTypeID = clsDbxAttachmentType.Insert(strOwn)
        Using f As New frmAttachmentTypeEdit()
            f.Show()
            Application.DoEvents()
            f.txtAttachmentType.Text = strTaken
            ClickButton(f.btnSaveExit)
            Assert.Equal("An entry with this name already exists.", f.epError.GetError(f.txtAttachmentType))
        End Using
        Assert.Equal(strOwn, clsDbxAttachmentType.GetDataRow(g_lngAttachmentTypeID).AttachmentTypeDescription)

        ' So is an existing company type renamed to another type's name.
        clsDbxCompanyTypes.Insert(strTaken, True)
        g_lngCompanyTypeID = clsDbxCompanyTypes.Insert(strOwn, True)
        Using f As New frmCompanyTypeEdit()
            f.Show()
            Application.DoEvents()
            f.txtCompanyType.Text = strTaken
            ClickButton(f.btnSaveExit)
            Assert.Equal("An entry with this name already exists.", f.epError.GetError(f.txtCompanyType))
        End Using
        Assert.Equal(strOwn, clsDbxCompanyTypes.GetDataRow(g_lngCompanyTypeID).CompanyTypeName)

        ' An existing privilege given another privilege's level, then a level that is no number, gets a field error.
        Dim intLevel As Integer = New Random().Next(1000, 1000000)
        clsDbxPrivileges.Insert(intLevel, Unique("Privilege "))
        g_lngPrivilegeID = clsDbxPrivileges.Insert(intLevel + 1, Unique("Privilege "))
        Using f As New frmPrivilegeEdit()
            f.Show()
            Application.DoEvents()
            f.txtPrivilegeLevel.Text = CStr(intLevel)
            ClickButton(f.btnSaveExit)
            Assert.Equal("Privilege level already exists.", f.epError.GetError(f.txtPrivilegeLevel))
            f.txtPrivilegeLevel.Text = "two"
            ClickButton(f.btnSaveExit)
            Assert.Equal("Privilege level must be a number.", f.epError.GetError(f.txtPrivilegeLevel))
        End Using
        Assert.Equal(intLevel + 1, clsDbxPrivileges.GetDataRow(g_lngPrivilegeID).PrivilegeLevel)
    End Sub

End Class
