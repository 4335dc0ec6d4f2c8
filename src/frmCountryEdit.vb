' Lets the user add a new country record. On Save/Exit, ValidateForm checks that both text boxes
' are filled in and not already taken, by looking up the code and then the name through
' clsDbxCountries.GetDataRow. Only then does Insert store the row, and its returned ID is kept for
' the CountryID property. A failing box gets an error icon and message from epError and takes
' focus. The form closes with DialogResult OK only after a successful insert, so callers should
' read CountryID only in that case.
Imports System.Data.SqlClient

Public Class frmCountryEdit

    ''' <summary>
    ''' Stays 0 until Insert succeeds, because this form never loads or edits an existing country.
    ''' </summary>
    Private m_lngCountryID As Long


    Public ReadOnly Property CountryID() As Long
        Get
            Return m_lngCountryID
        End Get
    End Property

    ''' <summary>
    ''' Validate the form 
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function ValidateForm() As Boolean
        Dim blnSuccess As Boolean

        blnSuccess = True
        ' Both fields are checked even when the first one fails, so every error shows at once. The
        ' name is checked last, so focus ends on the last failing box.
        Try
            If String.IsNullOrEmpty(txtCountryCode.Text) Then
                SetClearError(txtCountryCode, "Country code required.")
                txtCountryCode.Focus()
                txtCountryCode.SelectAll()
                blnSuccess = False
            Else
                ' Any existing row with this code counts as a duplicate. No row's own ID is
                ' excluded here, because this form only inserts.
                If clsDbxCountries.GetDataRow(clsDbxCountries.ParamCountryCode(txtCountryCode.Text)) IsNot Nothing Then
                    SetClearError(txtCountryCode, "Country code already exists.")
                    txtCountryCode.Focus()
                    txtCountryCode.SelectAll()
                    blnSuccess = False
                Else
                    SetClearError(txtCountryCode)
                End If
            End If

            If String.IsNullOrEmpty(txtCountryName.Text) Then
                SetClearError(txtCountryName, "Country name required.")
                txtCountryName.Focus()
                txtCountryName.SelectAll()
                blnSuccess = False
            Else
                If clsDbxCountries.GetDataRow(clsDbxCountries.ParamCountryName(txtCountryName.Text)) IsNot Nothing Then
                    SetClearError(txtCountryName, "Country name already exists.")
                    txtCountryName.Focus()
                    txtCountryName.SelectAll()
                    blnSuccess = False
                Else
                    SetClearError(txtCountryName)
                End If
            End If
        Catch ex As Exception
            ' A failed lookup marks the form invalid, so btnSaveExit_Click skips the insert.
            ExceptionHandler(ex)
            blnSuccess = False
        End Try
        Return blnSuccess
    End Function

    ''' <summary>
    ''' Save/Exit click - save data then exit
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() Then
                'insert new record
                m_lngCountryID = clsDbxCountries.Insert(txtCountryName.Text, txtCountryCode.Text)

                ' Setting DialogResult on a modal form closes it. On a validation failure it is
                ' left unset, so the form stays open for corrections.
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets/Clears the error provider icon and error message
    ''' </summary>
    ''' <param name="cControl">Control</param>
    ''' <param name="strError">String</param>
    Private Sub SetClearError(ByVal cControl As System.Windows.Forms.Control, Optional ByVal strError As String = Nothing)
        ' When strError is left as Nothing, SetError clears any icon and message shown earlier for
        ' that control.
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub

End Class
