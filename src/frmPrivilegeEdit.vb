' Edits one privilege record chosen by the shared g_lngPrivilegeID, where zero means a new record
' and any other value loads that row into the two text boxes. Saving first validates both fields,
' and problems are shown as icons through epError. If validation passes, the record is inserted or
' updated and the dialog closes with OK.
Imports System.Data.SqlClient

Public Class frmPrivilegeEdit
    Private m_intLevel As Integer

    Private Sub frmPrivilegeEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateData(g_lngPrivilegeID)
    End Sub

    Private Sub PopulateData(ByVal lngPrivilegeID As Long)
        ' With zero there is no row to load, so both boxes stay empty for a new record.
        If lngPrivilegeID = 0 Then Exit Sub

        Dim drPrivilege As clsDbxPrivileges.clsDrxPrivileges = clsDbxPrivileges.GetDataRow(lngPrivilegeID)

        txtPrivilegeLevel.Text = drPrivilege.PrivilegeLevel
        txtPrivilegeDescription.Text = drPrivilege.PrivilegeDescription
    End Sub

    Private Function ValidateForm() As Boolean
        ' Both checks always run, so every bad field gets its icon; when both fail, focus ends on
        ' the description box.
        ValidateForm = True

        Try
            ' A level must be a whole number, and like the description below it may match only this record's own.
            Dim blnNumber As Boolean = Int32.TryParse(txtPrivilegeLevel.Text, m_intLevel)
            ' The lookup runs only after a successful parse, so "abc" skips the database and
            ' drLevel stays Nothing.
            Dim drLevel As clsDbxPrivileges.clsDrxPrivileges = If(blnNumber, clsDbxPrivileges.GetDataRow(clsDbxPrivileges.ParamPrivilegeLevel(m_intLevel)), Nothing)
            If Not blnNumber OrElse (Not drLevel Is Nothing AndAlso drLevel.PrivilegeID <> g_lngPrivilegeID) Then
                SetClearError(txtPrivilegeLevel, strError:=If(blnNumber, "Privilege level already exists.", "Privilege level must be a number."))
                txtPrivilegeLevel.Focus()
                txtPrivilegeLevel.SelectAll()
                ValidateForm = False
            Else
                SetClearError(txtPrivilegeLevel)
            End If

            Dim drPrivilege As clsDbxPrivileges.clsDrxPrivileges = clsDbxPrivileges.GetDataRow(clsDbxPrivileges.ParamPrivilegeDescription(txtPrivilegeDescription.Text))
            ' A match with this record's own ID means it is unchanged, so saving without renaming
            ' passes.
            If Not drPrivilege Is Nothing AndAlso drPrivilege.PrivilegeID <> g_lngPrivilegeID Then
                SetClearError(txtPrivilegeDescription, strError:="Privilege description already exists.")
                txtPrivilegeDescription.Focus()
                txtPrivilegeDescription.SelectAll()
                ValidateForm = False
            Else
                SetClearError(txtPrivilegeDescription)
            End If

        Catch ex As Exception
            ExceptionHandler(ex)
            ' A failed lookup counts as invalid, so nothing is saved.
            Return False
        End Try
    End Function

#Region "Control Events"

    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() Then
                If g_lngPrivilegeID = 0 Then
                    ' The new ID replaces zero in g_lngPrivilegeID, so the record now counts as
                    ' existing.
                    g_lngPrivilegeID = clsDbxPrivileges.Insert(CInt(txtPrivilegeLevel.Text), txtPrivilegeDescription.Text)
                Else
                    clsDbxPrivileges.Update(g_lngPrivilegeID, CInt(txtPrivilegeLevel.Text), txtPrivilegeDescription.Text)
                End If

                ' When validation fails, DialogResult is left unset and the form stays open for
                ' corrections.
                DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub

#End Region

#Region "Error Handlers"

    ''' <summary>
    ''' A Nothing message clears the icon, while any text shows it left of the control.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)

        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)

    End Sub

#End Region

End Class
