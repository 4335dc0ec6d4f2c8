''' <summary>
''' Lets the user add a lead time or edit the one whose ID was given to the constructor. On load,
''' the description and active flag are filled from the stored row unless the form is in add mode.
''' Saving first checks that the description is filled in and not used by another row, flagging the
''' text box through the error provider. It then inserts or updates and returns OK to the caller.
''' </summary>
Public Class frmLeadTimeAddEdit
    ''' <summary>
    ''' -1 means add mode: nothing is loaded, and saving inserts a new row instead of updating.
    ''' Callers pass an empty combo's 0, which also means add mode.
    ''' </summary>
    Private m_lngLeadTimeID As Long = -1
    Public Sub New(Optional ByVal lngLeadTimeID As Long = -1)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If lngLeadTimeID <> 0 Then m_lngLeadTimeID = lngLeadTimeID
    End Sub

    Private Sub frmLeadTimeAddEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            PopulateData(m_lngLeadTimeID)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub
    Private Sub PopulateData(ByVal lngLeadTimeID As Long)
        Dim drLeadTime As clsDbqLeadTime.clsDrqLeadTime
        ' In add mode the controls keep their designer defaults.
        If lngLeadTimeID <> -1 Then
            drLeadTime = clsDbqLeadTime.GetDataRow(lngLeadTimeID)
            Me.txtLeadTimeDescription.Text = drLeadTime.LeadTimeDescription
            Me.chkLeadTimeActive.Checked = drLeadTime.LeadTimeIsActive
        End If
    End Sub
    Private Function ValidateForm() As Boolean
        ValidateForm = True
        Try
            If String.IsNullOrEmpty(Me.txtLeadTimeDescription.Text) = True Then
                SetClearError(Me.txtLeadTimeDescription, "Description required.")
                Me.txtLeadTimeDescription.Focus()
                Me.txtLeadTimeDescription.SelectAll()
                ValidateForm = False
            Else
                Dim drLeadTime As clsDbqLeadTime.clsDrqLeadTime
                drLeadTime = clsDbqLeadTime.GetDataRow( _
                                New SqlClient.SqlParameter() {clsDbqLeadTime.ParamLeadTimeDescription(Me.txtLeadTimeDescription.Text)})
                ' A match counts as a duplicate only when it belongs to another row. Editing ID 5
                ' and finding ID 5 is the record's own name. In add mode the comparison is against
                ' -1, so a row found with any other ID blocks saving.
                If drLeadTime IsNot Nothing AndAlso drLeadTime.LeadTimeID <> m_lngLeadTimeID Then
                    SetClearError(Me.txtLeadTimeDescription, "Description already exists.")
                    Me.txtLeadTimeDescription.Focus()
                    Me.txtLeadTimeDescription.SelectAll()
                    ValidateForm = False
                Else
                    ' Clears any icon left over from an earlier failed attempt.
                    SetClearError(Me.txtLeadTimeDescription, Nothing)
                End If
            End If
        Catch ex As Exception
            ' A failed lookup counts as invalid, so nothing is saved with an unchecked
            ' description.
            ExceptionHandler(ex)
            ValidateForm = False
        End Try
    End Function
    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() Then
                ' The same -1 value that the constructor keeps for add mode decides between insert
                ' and update.
                If m_lngLeadTimeID = -1 Then
                    clsDbqLeadTime.Insert(Me.txtLeadTimeDescription.Text, Me.chkLeadTimeActive.Checked)
                Else
                    clsDbqLeadTime.Update(m_lngLeadTimeID, Me.txtLeadTimeDescription.Text, Me.chkLeadTimeActive.Checked)
                End If
                ' On a modal dialog, setting DialogResult closes the form and reports OK to the
                ' caller. When validation fails, the form stays open.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub
    Private Sub SetClearError(ByVal cControl As Windows.Forms.Control, Optional ByVal strError As String = Nothing)
        Me.epError.SetIconAlignment(cControl, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        ' Passing Nothing removes the icon, which is how the valid path clears it.
        Me.epError.SetError(cControl, strError)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Closes without saving.
        Me.Close()
    End Sub
End Class
