''' <summary>
''' Lets the user add or edit a message template, with a type, a name and an HTML body. On load, the
''' type combo is filled with a blank first entry. If MessageTemplateID is positive, the fields are
''' then filled from the stored row, so the ID must be set before the form loads. When OK is
''' clicked, the form checks that a type, a name and message text are present. A zero ID means a new
''' template: it is inserted and the returned ID is kept. Any other ID updates the existing
''' template. DialogResult is then set to OK.
''' </summary>
Public Class frmMessageTemplateAddEdit
    Private m_intMessageTemplateID As Integer

#Region " Properties "

    Public Property MessageTemplateID() As Integer
        Get

            Return m_intMessageTemplateID

        End Get
        Set(ByVal Value As Integer)

            m_intMessageTemplateID = Value

        End Set
    End Property

#End Region

#Region " Procedures "

    Private Sub Populate()

        ' Zero or a negative ID leaves the controls at their defaults, which is the add case.
        If m_intMessageTemplateID > 0 Then

            Dim rowData As clsDbqMessageTemplate.clsDrqMessageTemplate = clsDbqMessageTemplate.GetDataRow(m_intMessageTemplateID)
            cboType.SelectedValue = rowData.MessageTypeID
            txtName.Text = rowData.Name
            tecTemplate.Html = rowData.Message

        End If

    End Sub

    Private Sub LoadTemplateType()

        Dim dtData As DataTable = clsDbqMessageType.GetDataTableSort("Name")
        ' A placeholder row with ID 0 and an empty name goes at index 0. ValidateForm treats index
        ' 0 as "no type chosen", so removing this row would make the first real type unselectable
        ' as valid.
        Dim drowEmpty As DataRow = dtData.NewRow
        drowEmpty("MessageTypeID") = 0
        drowEmpty("Name") = ""
        dtData.Rows.InsertAt(drowEmpty, 0)

        cboType.DataSource = dtData
        cboType.DisplayMember = "Name"
        cboType.ValueMember = "MessageTypeID"
        cboType.SelectedIndex = 0

    End Sub

    Private Function ValidateForm() As Boolean

        ' This relies on the blank placeholder that LoadTemplateType puts at index 0.
        If cboType.SelectedIndex = 0 Then
            sStatus.ShowError("Please select a template type.")
            cboType.Focus()
            Return False

        ElseIf txtName.Text.Length = 0 Then
            sStatus.ShowError("Please enter a template name.")
            txtName.Focus()
            Return False

        ElseIf tecTemplate.Text.Length = 0 Then
            sStatus.ShowError("Please enter a template message.")
            tecTemplate.Focus()
            Return False

        Else
            Return True

        End If

    End Function

    Private Sub SetClearError(ByVal cControl As System.Windows.Forms.Control, Optional ByVal strError As String = Nothing)

        ' Leaving out strError passes Nothing, and ErrorProvider then clears the icon for the
        ' control.
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)

    End Sub

#End Region

#Region " Events "

    Private Sub frmMessageTemplateAddEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            LoadTemplateType()
            Populate()
            ' When editing, focus goes to the body editor; when adding, it goes to the name box.
            If m_intMessageTemplateID <> 0 Then
                tecTemplate.Focus()
            Else
                txtName.Focus()
            End If
        Catch ex As Exception
            ' Load errors are only shown in a message box, and the form remains open.
            MessageBox.Show(ex.Message, "Error")

        End Try

    End Sub

    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click

        If ValidateForm() Then

            If m_intMessageTemplateID = 0 Then
                ' The new ID is stored, so a later OK on this same instance would update this
                ' template rather than insert a second one.
                m_intMessageTemplateID = clsDbqMessageTemplate.Insert(txtName.Text, tecTemplate.Html, CInt(cboType.SelectedValue))
            Else
                clsDbqMessageTemplate.Update(m_intMessageTemplateID, txtName.Text, tecTemplate.Html, CInt(cboType.SelectedValue))

            End If

            ' Setting DialogResult closes the form when it was opened with ShowDialog.
            Me.DialogResult = DialogResult.OK

        End If

    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

#End Region

End Class
