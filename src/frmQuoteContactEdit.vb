' Creates or edits one contact that belongs to a company, covering its salutation, department, an
' optional linked user login, a picture and file attachments. The constructor stores the company,
' the company type and the contact id. Load fills the lookup combos and, when the contact id is
' not -1, loads the record into the controls. Save & Exit validates the form, then updates the
' existing row or inserts a new one and keeps the returned id, and after that writes the user
' link. The picture bytes live in the shared g_abytContactPicture between loading, picking,
' removing and saving, and the attachment buttons hand ids to the attachment editor through other
' shared globals.
Imports System.IO

Public Class frmQuoteContactEdit

    'constants and variables
    Private m_lngContactID As Long = -1
    ''' <summary>
    ''' Company the contact belongs to; it is passed only to Insert, and the update parameter list
    ''' does not include it.
    ''' </summary>
    Private m_lngCompanyID As Long = -1
    ''' <summary>
    ''' Compared with "Employee" on load to decide whether the username picker is shown and filled.
    ''' </summary>
    Private m_strCompanyType As String = ""

    ' read/write property for ContactID
    '
    Public Property ContactID() As Long
        Set(ByVal value As Long)
            ' Load reads this id, so setting it before the form loads changes which record is
            ' shown; -1 means a new contact.
            m_lngContactID = value
        End Set
        Get
            ' After an insert this returns the new id, so a caller can read it once the dialog
            ' closes with OK.
            ContactID = m_lngContactID
        End Get
    End Property

    ''' <summary>
    ''' A lngContactID of -1 opens the form for a new contact; any other value loads that record on
    ''' Load.
    ''' </summary>
    Public Sub New(lngCompanyID As Long, strCompanyType As String, Optional lngContactID As Long = -1)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_lngCompanyID = lngCompanyID
        m_lngContactID = lngContactID
        m_strCompanyType = strCompanyType

    End Sub
    Private Sub frmQuoteContactEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        chkIsActive.Checked = True
        ' Cleared so picture bytes left in the shared variable by another form are not saved with
        ' this contact.
        g_abytContactPicture = Nothing

        ' The lookups are bound before PopulateForm, so that setting their Value can match a bound
        ' row.
        Call PoplulateSalutation()
        Call PoplulateDepartment()

        ' Case-sensitive exact match; any other company type hides the username controls, so no
        ' user link is chosen.
        If m_strCompanyType = "Employee" Then
            lblUsername.Visible = True
            cboUsername.Visible = True
            Call PopulateUsername()
        Else
            lblUsername.Visible = False
            cboUsername.Visible = False
        End If

        If m_lngContactID <> -1 Then
            Call PopulateForm(m_lngContactID)
            Call PopulateAttachmentGrid(m_lngContactID)
        End If
    End Sub
    ''' <summary>
    ''' Binds the department dropdown: the name is displayed, while Value holds DepartmentID, which
    ''' save converts with CLng.
    ''' </summary>
    Private Sub PoplulateDepartment()
        Dim ds As DataSet
        Dim strFilter As String = ""
        Dim strSort As String = ""

        ds = clsDatabaseFunctions.DepartmentGetDataset(strFilter, strSort)

        cboDepartment.DataSource = ds
        cboDepartment.DisplayMember = "DepartmentName"
        cboDepartment.ValueMember = "DepartmentID"
        cboDepartment.DataBind()
    End Sub
    ''' <summary>
    ''' Looks columns up by name, so the department dataset must contain DepartmentID,
    ''' DepartmentCode and DepartmentName.
    ''' </summary>
    Private Sub cboDepartment_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboDepartment.InitializeLayout
        cboDepartment.DisplayLayout.Bands(0).Columns("DepartmentID").Hidden = True
        cboDepartment.DisplayLayout.Bands(0).Columns("DepartmentCode").Header.Caption = "Code"
        cboDepartment.DisplayLayout.Bands(0).Columns("DepartmentCode").Width = 100
        cboDepartment.DisplayLayout.Bands(0).Columns("DepartmentName").Header.Caption = "Department Name"
        cboDepartment.DisplayLayout.Bands(0).Columns("DepartmentName").Width = 250
    End Sub
    ''' <summary>
    ''' Sorted by SalutationName; this is called again after the salutation editor closes so that
    ''' new entries appear.
    ''' </summary>
    Private Sub PoplulateSalutation()
        Dim ds As DataSet

        ds = clsDbxSalutation.GetDataSetSort("SalutationName")

        cboSalutation.DataSource = ds
        cboSalutation.DisplayMember = "SalutationName"
        cboSalutation.ValueMember = "SalutationID"
        cboSalutation.DataBind()
    End Sub
    Private Sub cboSalutation_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboSalutation.InitializeLayout
        cboSalutation.DisplayLayout.Bands(0).Columns("SalutationID").Hidden = True
        cboSalutation.DisplayLayout.Bands(0).Columns("SalutationName").Header.Caption = "Salutations"
        cboSalutation.DisplayLayout.Bands(0).Columns("SalutationName").Width = 250
    End Sub
    ''' <summary>
    ''' Value holds UserID, which doUserName converts with CLng when it writes the user-contact
    ''' link.
    ''' </summary>
    Private Sub PopulateUsername()
        Dim ds As DataSet
        Dim strFilter As String = ""
        Dim strSort As String = ""

        ds = clsDatabaseFunctions.UsersGetDataset(strFilter, strSort, True)

        cboUsername.DataSource = ds
        cboUsername.DisplayMember = "UserName"
        cboUsername.ValueMember = "UserID"
        cboUsername.DataBind()
    End Sub
    ''' <summary>
    ''' Columns are addressed by position: only column 1 stays visible, and the user dataset must
    ''' have at least six columns.
    ''' </summary>
    Private Sub cboUsername_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboUsername.InitializeLayout
        ' set the column defaults
        With cboUsername.DisplayLayout.Bands(0)
            .Columns(0).Hidden = True
            .Columns(1).Header.Caption = "Username"
            .Columns(2).Hidden = True
            .Columns(3).Hidden = True
            .Columns(4).Hidden = True
            .Columns(5).Hidden = True
        End With
    End Sub
    ''' <summary>
    ''' Only an id of 0 is skipped; load errors go to the status bar instead of being raised.
    ''' </summary>
    Private Sub PopulateAttachmentGrid(lngID As Long)
        If lngID <> 0 Then
            Try
                Dim ds As DataSet = clsDatabaseFunctions.GetAttachment(lngID)
                uspAttachments.Populate(ds)
            Catch ex As Exception
                sStatus.ShowError(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies one contact record into the controls, then selects the linked user, if there is one.
    ''' </summary>
    Private Sub PopulateForm(lngContactID As Long)
        If lngContactID <> -1 Then
            Try
                Dim drContacts As clsDbxContacts.clsDrxContacts

                drContacts = clsDbxContacts.GetDataRow(lngContactID)

                With drContacts
                    txtCode.Text = .ContactCode
                    txtPosition.Text = .ContactPosition
                    txtFirstName.Text = .ContactFirstName
                    txtLastName.Text = .ContactLastName
                    txtInitials.Text = .ContactInitials

                    txtPhone1.Text = .ContactPhone1
                    txtPhone2.Text = .ContactPhone2
                    txtMobile.Text = .ContactMobile
                    txtFax.Text = .ContactFax
                    txtEmail.Text = .ContactEmail
                    txtNote.Text = .ContactNote

                    chkIsActive.Checked = .ContactIsActive

                    cboSalutation.Value = .SalutationID
                    cboDepartment.Value = .DepartmentID
                    ' With no stored picture, a placeholder image is shown and the shared bytes
                    ' are cleared, so saving writes no picture.
                    If .IsContactPictureNull Then
                        g_abytContactPicture = Nothing
                        pbPicture.Image = My.Resources.NoImageAvailable
                    Else
                        g_abytContactPicture = .ContactPicture
                        pbPicture.Image = clsGeneralMethods.GetImageFromByteArray(g_abytContactPicture)
                    End If

                End With

                'user_contact
                Dim ds As DataSet
                ' Looks up the user link by contact id; when several rows come back, only the
                ' first UserID is used.
                ds = clsDbqUserContact.GetDataSet(New SqlClient.SqlParameter() {clsDbqUserContact.ParamContactID(lngContactID)})
                If ds.Tables(0).Rows.Count > 0 Then
                    cboUsername.Value = ds.Tables(0).Rows(0)("UserID")
                End If

                PopulateAttachmentGrid(lngContactID)

            Catch ex As Exception
                ' Any failure while loading is logged and reported, and the form stays open with
                ' whatever fields were filled so far.
                ExceptionHandler(ex)
                sStatus.ShowError(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Checks all four rules without stopping at the first failure, so every failing control gets
    ''' an icon. Each failure calls Focus, so focus ends on the last one checked: if salutation and
    ''' last name are both missing, focus lands on last name. Text that is only spaces passes,
    ''' because IsNullOrEmpty treats it as filled.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim rtnValue As Boolean = True

        ' check if salutation selected
        If cboSalutation.ActiveRow Is Nothing Then
            SetClearError(cboSalutation, "Salutation required.")
            cboSalutation.Focus()
            rtnValue = False
        Else
            ' Passing Nothing clears an error icon left by an earlier failed save.
            SetClearError(cboSalutation, Nothing)
        End If

        ' firstname
        If String.IsNullOrEmpty(txtFirstName.Text) Then
            SetClearError(txtFirstName, "First name required.")
            txtFirstName.Focus()
            rtnValue = False
        Else
            SetClearError(txtFirstName, Nothing)
        End If

        'lastname
        If String.IsNullOrEmpty(txtLastName.Text) Then
            SetClearError(txtLastName, "Last name required.")
            txtLastName.Focus()
            rtnValue = False
        Else
            SetClearError(txtLastName, Nothing)
        End If

        ' check if department selected
        If cboDepartment.ActiveRow Is Nothing Then
            SetClearError(cboDepartment, "Department required.")
            cboDepartment.Focus()
            rtnValue = False
        Else
            SetClearError(cboDepartment, Nothing)
        End If

        Return rtnValue
    End Function
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        ' When validation fails, the form stays open and nothing is written.
        If ValidateForm() Then
            ' -1 means the record has not been inserted yet; after the first save the field holds
            ' the real id.
            If m_lngContactID <> -1 Then
                clsDbxContacts.Update(m_lngContactID, New SqlClient.SqlParameter() _
                                  {clsDbxContacts.ParamContactCode(txtCode.Text), clsDbxContacts.ParamContactPosition(txtPosition.Text), clsDbxContacts.ParamContactFirstName(txtFirstName.Text), clsDbxContacts.ParamContactLastName(txtLastName.Text),
                                   clsDbxContacts.ParamContactInitials(txtInitials.Text), clsDbxContacts.ParamContactPhone1(txtPhone1.Text), clsDbxContacts.ParamContactPhone2(txtPhone2.Text),
                                   clsDbxContacts.ParamContactMobile(txtMobile.Text), clsDbxContacts.ParamContactFax(txtFax.Text), clsDbxContacts.ParamContactEmail(txtEmail.Text), clsDbxContacts.ParamContactNote(txtNote.Text),
                                   clsDbxContacts.ParamContactIsActive(chkIsActive.Checked), clsDbxContacts.ParamSalutationID(CLng(cboSalutation.Value)), clsDbxContacts.ParamDepartmentID(CLng(cboDepartment.Value)),
                                   clsDbxContacts.ParamContactPicture(g_abytContactPicture)})
                ' A user link is written only when a user is selected; clearing the picker does
                ' not remove an existing link.
                If cboUsername.Value <> Nothing Then
                    doUserName()
                End If
            Else
                ' The id returned by Insert is stored before doUserName runs, because the link and
                ' any later attachments need the real contact id.
                m_lngContactID = clsDbxContacts.Insert(txtCode.Text, txtPosition.Text, txtFirstName.Text, txtLastName.Text, txtInitials.Text, txtPhone1.Text, txtPhone2.Text, txtMobile.Text,
                                                       txtFax.Text, txtEmail.Text, txtNote.Text, chkIsActive.Checked, CLng(cboSalutation.Value), m_lngCompanyID, CLng(cboDepartment.Value), g_abytContactPicture)
                If cboUsername.Value <> Nothing Then
                    doUserName()
                End If
            End If
            ' Setting DialogResult on a modal form closes it and tells the caller that the save
            ' succeeded.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' Updates the existing user-contact row for this contact, or inserts one when there is none,
    ''' so each contact keeps a single link row.
    ''' </summary>
    Private Sub doUserName()
        Dim drValue As clsDbqUserContact.clsDrqUserContact

        drValue = clsDbqUserContact.GetDataRow(New SqlClient.SqlParameter() {clsDbqUserContact.ParamContactID(m_lngContactID)})
        If drValue IsNot Nothing Then
            clsDbqUserContact.Update(drValue.UserContactID, New SqlClient.SqlParameter() {clsDbqUserContact.ParamUserID(CLng(cboUsername.Value))})
        Else
            clsDbqUserContact.Insert(m_lngContactID, CLng(cboUsername.Value))
        End If
    End Sub
    Private Sub btnSalutation_Click(sender As Object, e As EventArgs) Handles btnSalutation.Click
        ' The shared salutation id is reset to 0 before the editor opens; the list is then rebound
        ' to show any changes.
        g_lngSalutationID = 0
        Dim frmSalutationEdit As New frmSalutationEdit

        frmSalutationEdit.ShowDialog()

        PoplulateSalutation()
    End Sub
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' The attachment editor gets its ids through globals: attachment 0 together with this
        ' contact's id.
        g_lngAttachmentID = 0
        g_lngContactID = m_lngContactID
        Using frm As New frmAttachmentEdit
            frm.ShowDialog(Me)
        End Using

        PopulateAttachmentGrid(m_lngContactID)
    End Sub
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        ' If no grid row is active, the cell access throws and the id falls back to 0 before the
        ' editor opens.
        Dim lngAttachmentID As Integer = 0

        Try
            lngAttachmentID = CInt(dgAttachments.ActiveRow.Cells(0).Value)
        Catch ex As Exception
            lngAttachmentID = 0
        End Try

        g_lngAttachmentID = lngAttachmentID
        g_lngContactID = m_lngContactID

        Using frm As New frmAttachmentEdit
            frm.ShowDialog()
        End Using

        PopulateAttachmentGrid(m_lngContactID)
    End Sub
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            ' The first cell of the active row is the attachment id; with no row selected the
            ' exception is reported, and the grid refreshes either way.
            Dim lngAttachmentID As Long = CLng(dgAttachments.ActiveRow.Cells(0).Value)
            clsDbxAttachment.Delete(lngAttachmentID)
            sStatus.ShowSuccess("Attachment deleted.")
        Catch ex As Exception
            ExceptionHandler(ex)
            sStatus.ShowError(ex.Message)
        End Try

        PopulateAttachmentGrid(m_lngContactID)
    End Sub
    Private Sub btnToFile_Click(sender As Object, e As EventArgs) Handles btnToFile.Click
        Try
            ' Cell 1 holds the stored file path, and the copy keeps its file name. g_strSavePath
            ' is joined by plain concatenation, so it must end with a path separator.
            Dim strFileName As String = CStr(dgAttachments.ActiveRow.Cells(1).Value)
            Dim strNewFileName As String = g_strSavePath & Path.GetFileName(strFileName)
            ' File.Copy does not overwrite, so it throws when the target exists; the database path
            ' is then left unchanged.
            File.Copy(strFileName, strNewFileName)

            ' The row is updated only after the copy succeeds, so it never points to a file that
            ' was not copied.
            clsDatabaseFunctions.AttachmentUpdateFileName(CLng(dgAttachments.ActiveRow.Cells(0).Value), strNewFileName)

            sStatus.ShowSuccess("Attachment saved.")
            PopulateAttachmentGrid(m_lngContactID)

        Catch ex As Exception
            ExceptionHandler(ex)
            sStatus.ShowError(ex.Message)
        End Try
    End Sub
    Private Sub btnAddPicture_Click(sender As Object, e As EventArgs) Handles btnAddPicture.Click
        Try
            Dim abytPicture As Byte()
            Using ofd As New Windows.Forms.OpenFileDialog
                ofd.Title = "Add Picture"
                ofd.InitialDirectory = "c:\"
                ofd.Filter = "Picture files|*.png;*.jpg;*.jpeg;*.gif;*.bmp;*.tiff|All files (*.*)|*.*"
                ofd.FilterIndex = 1
                ofd.RestoreDirectory = True

                If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Reads the chosen file's bytes; the picture is accepted only if those bytes
                    ' decode as an image below.
                    abytPicture = clsGeneralMethods.ReadImageToByteArray(ofd.FileName)

                    Try
                        ' The stream stays open because Image.FromStream needs it for as long as
                        ' the image is used.
                        Dim ms As MemoryStream = New MemoryStream(abytPicture)
                        Dim returnImage As Image = Image.FromStream(ms)
                        pbPicture.Image = returnImage

                        ' The shared bytes change only after the image decodes, so a bad file
                        ' leaves the previous picture in place.
                        g_abytContactPicture = abytPicture

                        sStatus.ShowSuccess("Image loaded.")

                    Catch ex As Exception
                        sStatus.ShowError("Failed to load image.")
                    End Try

                End If
            End Using
        Catch ex As Exception
            ExceptionHandler(ex)
            sStatus.ShowError(ex.Message)
        End Try
    End Sub
    Private Sub btnRemovePicture_Click(sender As Object, e As EventArgs) Handles btnRemovePicture.Click
        Try
            ' With the shared bytes cleared, the next save writes no picture for this contact.
            g_abytContactPicture = Nothing

            pbPicture.Image = My.Resources.NoImageAvailable
            sStatus.ShowSuccess("Image removed.")
        Catch ex As Exception
            ExceptionHandler(ex)
            sStatus.ShowError(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Passing Nothing or an empty string as the message clears the icon; the alignment is set on
    ''' every call, so each control gets it on first use.
    ''' </summary>
    Private Sub SetClearError(cControl As Control, Optional strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub


End Class
