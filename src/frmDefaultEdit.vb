' A dialog form edits one key/value default record and fills its two text boxes from the
' constructor arguments when it loads. On save, ValidateForm requires both fields to be non-empty.
' When the shared ApplicationVariables.g_lngDefaultID is zero, it also checks that the key is not
' already stored. Each error is shown or cleared through SetClearError. A valid save either
' inserts a new record and writes the returned ID into g_lngDefaultID, or updates the record with
' that ID, and then returns DialogResult.OK. The value of g_lngDefaultID when the form is used
' therefore decides between insert and update.
Imports Cyrofen.Library.Core
Imports DatabaseX

''' -----------------------------------------------------------------------------
''' <summary>
'''  default edit.
''' </summary>
''' -----------------------------------------------------------------------------
Public Class frmDefaultEdit

#Region "Member Variables"
    ''' <summary>
    ''' These hold the starting key and value; they are copied into the text boxes on load and are
    ''' never read back on save.
    ''' </summary>
    Private m_strKey As String = ""
    Private m_strValue As String = ""
#End Region

#Region "New Constructor"
    Sub New(ByVal strKey As String, ByVal strValue As String)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_strKey = strKey
        m_strValue = strValue
    End Sub
#End Region

#Region "Form Load Handler"
    Private Sub frmDefaultEdit_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtKey.Text = m_strKey
        txtValue.Text = m_strValue

        ' Selecting the key text lets typing replace it at once.
        txtKey.SelectAll()
    End Sub
#End Region

#Region "Form Validator"
    Private Function ValidateForm() As Boolean
        ' Validation continues after a failure, so every field's error icon is refreshed in one
        ' pass; the value check runs last, so its focus wins when both fields fail.
        Dim bValid = True

        Try
            If String.IsNullOrEmpty(txtKey.Text) Then
                SetClearError(txtKey, "Key required.")

                txtKey.Focus()
                txtKey.SelectAll()

                bValid = False
            Else
                '=================================================================================
                'Only verify if new, otherwise assume they know what they are doing on existing.
                '=================================================================================
                If ApplicationVariables.g_lngDefaultID = 0 Then
                    ' A returned row means the key is already taken, so adding a duplicate key is
                    ' refused.
                    If Not clsDbxDefaults.GetDataRow(New SqlClient.SqlParameter() { _
                                            clsDbxDefaults.ParamDefaultKey(txtKey.Text)}) Is Nothing Then
                        SetClearError(txtKey, "Key already exists.")

                        txtKey.Focus()
                        txtKey.SelectAll()

                        bValid = False
                    Else
                        SetClearError(txtKey)
                    End If
                Else
                    SetClearError(txtKey)
                End If
            End If

            If String.IsNullOrEmpty(txtValue.Text) Then
                SetClearError(txtValue, "Value required.")

                txtValue.Focus()
                txtValue.SelectAll()

                bValid = False
            Else
                SetClearError(txtValue)
            End If
        Catch ex As Exception
            mdlLogging.ExceptionHandler(ex)
            ' Any exception during the checks, such as a database error, is logged and counts as
            ' invalid.
            bValid = False
        End Try

        Return bValid
    End Function
#End Region

#Region "Form Event Handlers"
    Private Sub btnSaveExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() Then
                If ApplicationVariables.g_lngDefaultID = 0 Then   'Add New
                    ' After this, g_lngDefaultID refers to the newly inserted record.
                    ApplicationVariables.g_lngDefaultID = clsDbxDefaults.Insert(txtKey.Text, txtValue.Text)
                Else                                        'Update current
                    clsDbxDefaults.Update(ApplicationVariables.g_lngDefaultID, txtKey.Text, txtValue.Text)
                End If
                ' If validation fails, this line is skipped and the dialog stays open for
                ' correction.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            mdlLogging.ExceptionHandler(ex)
        End Try
    End Sub
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Leaving strError as Nothing clears the control's error icon; the alignment is set on every
    ''' call, so icons sit left of the field.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub
#End Region

End Class
