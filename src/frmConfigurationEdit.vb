''' <summary>
''' Adds or edits one configuration entry (key, value, PC); an empty g_strConfigurationKey means a
''' new entry, otherwise that entry is loaded and its key locked. Load fills the fields,
''' ValidateForm checks the key, and Save &amp; Exit then inserts or updates and returns OK.
''' </summary>
Public Class frmConfigurationEdit
    Private Sub frmConfigurationEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateForm(g_strConfigurationKey)
        If Not String.IsNullOrEmpty(g_strConfigurationKey) Then txtKey.Enabled = False
    End Sub

    Private Sub PopulateForm(strConfigurationKey As String)
        If Not String.IsNullOrEmpty(strConfigurationKey) Then
            Dim drxConfiguration As clsDbxConfigurations.clsDrxConfigurations

            drxConfiguration = clsDbxConfigurations.GetDataRow(strConfigurationKey, "")
            txtKey.Text = drxConfiguration.ConfigurationKey
            txtValue.Text = drxConfiguration.ConfigurationValue
            txtPC.Text = drxConfiguration.ConfigurationPC
            txtKey.Enabled = False
        End If
    End Sub

    Private Function ValidateForm() As Boolean
        Dim bReturn As Boolean = True

        Try
            'check key
            If String.IsNullOrEmpty(txtKey.Text) Then
                SetClearError(txtKey, "Please enter a key.")
                txtKey.Focus()
                txtKey.SelectAll()
                bReturn = False
            ElseIf String.IsNullOrEmpty(g_strConfigurationKey) Then 'new key
                ' The duplicate check runs only for new entries. Any row returned for this key and
                ' PC whose key matches the text blocks the save.
                Dim Ds As DataSet = clsDatabaseFunctions.ConfigurationGetDataset(txtKey.Text, "", txtPC.Text)

                ' Clear any earlier error first so a stale message does not remain once the key is
                ' fixed.
                SetClearError(txtKey)
                For Each drRows As DataRow In Ds.Tables(0).Rows
                    If drRows.Item("ConfigurationKey") = txtKey.Text Then
                        SetClearError(txtKey, "Duplicate key/PC.")
                        txtKey.Focus()
                        txtKey.SelectAll()
                        bReturn = False
                    End If

                Next
            End If
        Catch ex As Exception
            ' Any exception counts as invalid, so nothing is saved.
            ExceptionHandler(ex) : Return False
        End Try

        Return bReturn
    End Function

    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() Then
                If String.IsNullOrEmpty(g_strConfigurationKey) Then 'insert new
                    clsDatabaseFunctions.ConfigurationInsert(txtKey.Text, txtValue.Text, txtPC.Text)
                Else 'update
                    ' The update is keyed by the original global key rather than the textbox,
                    ' since existing keys cannot be changed here.
                    clsDatabaseFunctions.ConfigurationUpdate(g_strConfigurationKey, txtValue.Text, txtPC.Text)
                End If
                ' Setting DialogResult closes a modal form. Failed validation leaves it open for
                ' correction.
                DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Omitting strError passes Nothing, which removes the error icon.
    ''' </summary>
    Private Sub SetClearError(cControl As Control, Optional strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub
End Class
