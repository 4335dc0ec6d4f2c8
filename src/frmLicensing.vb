Imports Infragistics.Win.UltraWinEditors

Public Class frmLicensing

    Private Sub frmLicensingError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both generator buttons start hidden. A click on btnActive can reveal btnGenerateCode,
        ' and nothing in this form ever shows btnGenerateActiveCode.
        Me.btnGenerateCode.Hide()
        Me.btnGenerateActiveCode.Hide()

        Dim rSec As New clsSecurity
        Dim rDs As DataSet
        Dim intErrorNumber As Integer
        Dim strDecrypt As String

        ' Default activation method, so the Select Case in btn30Trial_Click matches one of its
        ' three strings unless the user picks another option.
        Me.optActivation.Value = "Internet"

        'Check to see if Trial time is requested
        If g_blnLicRequested = False Then
            ' The trial button is offered only while g_blnLicRequested is False. The early Exit
            ' Sub skips loading stored details, so every field stays empty and editable for a
            ' first-time request.
            Me.btn30Trial.Show()

            Me.txtCompany.Focus()
            Exit Sub
        Else
            ' A license has already been requested, so the trial request is withdrawn and the
            ' saved details are loaded and locked instead.
            Me.btn30Trial.Hide()
        End If

        'Retrieve legal info
        rDs = clsDatabaseFunctions.LicenseGetDataset("", "")


        ' Each row is one encrypted key/value pair, as written by LicenseInsert. If the table is
        ' empty the loop body never runs and the fields stay blank and enabled.
        For intErrorNumber = 0 To rDs.Tables(0).Rows.Count - 1
            ' Column 0 holds the encrypted field name. It must decrypt to exactly the plain name
            ' used when saving ("Company", "Address", and so on). Other keys such as "Request 30
            ' days" or "IsTrial" fall through the Select Case and are ignored.
            strDecrypt = rSec.DESDecryptString(CType(rDs.Tables(0).Rows(intErrorNumber).Item(0), String))
            Select Case strDecrypt
                Case "Company"
                    Me.txtCompany.Text = rSec.DESDecryptString(CType(rDs.Tables(0).Rows(intErrorNumber).Item(1), String))
                    ' The field is disabled so saved details cannot be edited. ValidateForm still
                    ' reads the text, so a locked field counts as filled.
                    Me.txtCompany.Enabled = False
                Case "Address"
                    Me.txtAddress.Text = rSec.DESDecryptString(CType(rDs.Tables(0).Rows(intErrorNumber).Item(1), String))
                    Me.txtAddress.Enabled = False
                Case "Contact"
                    Me.txtContactName.Text = rSec.DESDecryptString(CType(rDs.Tables(0).Rows(intErrorNumber).Item(1), String))
                    Me.txtContactName.Enabled = False
                Case "Phone"
                    Me.txtPhone.Text = rSec.DESDecryptString(CType(rDs.Tables(0).Rows(intErrorNumber).Item(1), String))
                    Me.txtPhone.Enabled = False
                Case "Email"
                    Me.txtEmail.Text = rSec.DESDecryptString(CType(rDs.Tables(0).Rows(intErrorNumber).Item(1), String))
                    Me.txtEmail.Enabled = False
            End Select
        Next intErrorNumber
    End Sub

    Private Sub txtActivationCode1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActivationCode1.ValueChanged
        ' At six characters focus moves on. This chains box 1 to box 4 and then to btnActive, and
        ' a pasted six-character group advances the same way.
        If Me.txtActivationCode1.TextLength = 6 Then
            Me.txtActivationCode2.Focus()
        End If
    End Sub

    Private Sub txtActivationCode2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActivationCode2.ValueChanged
        If Me.txtActivationCode2.TextLength = 6 Then
            Me.txtActivationCode3.Focus()
        End If
    End Sub

    Private Sub txtActivationCode3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActivationCode3.ValueChanged
        If Me.txtActivationCode3.TextLength = 6 Then
            Me.txtActivationCode4.Focus()
        End If
    End Sub

    Private Sub txtActivationCode4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActivationCode4.ValueChanged
        If Me.txtActivationCode4.TextLength = 6 Then
            Me.btnActive.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Every field is checked rather than stopping at the first failure, so all empty fields show
    ''' an error at once. Focus ends on the last empty field in the order checked; for example, with
    ''' Company and Phone empty both get icons and Phone keeps focus. A field of spaces passes,
    ''' because only Nothing or "" fails.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim blnReturn As Boolean = True

        If String.IsNullOrEmpty(Me.txtCompany.Text) Then
            SetClearError(Me.txtCompany, "Company required.")
            Me.txtCompany.Focus()
            blnReturn = False
        Else
            ' Passing Nothing clears any icon left by an earlier failed attempt.
            SetClearError(Me.txtCompany, Nothing)
        End If

        If String.IsNullOrEmpty(Me.txtAddress.Text) Then
            SetClearError(Me.txtAddress, "Address required.")
            Me.txtAddress.Focus()
            blnReturn = False
        Else
            SetClearError(Me.txtAddress, Nothing)
        End If

        If String.IsNullOrEmpty(Me.txtContactName.Text) Then
            SetClearError(Me.txtContactName, "Contact name required.")
            Me.txtContactName.Focus()
            blnReturn = False
        Else
            SetClearError(Me.txtContactName, Nothing)
        End If

        If String.IsNullOrEmpty(Me.txtPhone.Text) Then
            SetClearError(Me.txtPhone, "Phone required.")
            Me.txtPhone.Focus()
            blnReturn = False
        Else
            SetClearError(Me.txtPhone, Nothing)
        End If

        If String.IsNullOrEmpty(Me.txtEmail.Text) Then
            SetClearError(Me.txtEmail, "E-mail required.")
            Me.txtEmail.Focus()
            blnReturn = False
        Else
            SetClearError(Me.txtEmail, Nothing)
        End If

        Return blnReturn
    End Function

    Private Sub btnActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActive.Click
        Dim rLic As New clsLicensing
        Dim rSec As New clsSecurity
        Dim strTemp As String
        Dim strEncryptString As String

        'Create Security Code
        If LCase(Me.txtCompany.Text) = "valtatia" And Me.txtActivationCode1.Text = "190676" Then
            ' A particular company and first-code pair reveals the hidden file-key button.
            ' Clearing txtCompany straight after makes ValidateForm fail, so no activation check
            ' runs on this click.
            Me.btnGenerateCode.Show()
            Me.txtActivationCode1.Text = ""
            Me.txtCompany.Text = ""
        End If

        ' The personal details must all be present before the key is checked, so a key cannot be
        ' saved without them.
        If ValidateForm() Then
            'Validate Activation Key
            strTemp = Me.txtActivationCode1.Text & Me.txtActivationCode2.Text & Me.txtActivationCode3.Text & Me.txtActivationCode4.Text
            ' The four boxes are joined with no separator; four six-character groups give a
            ' 24-character key. Box lengths are not checked here. The result goes into the global
            ' g_rRegister, which the code that opened this form reads after it closes.
            g_rRegister = rLic.CheckActivationKey(strTemp)
            Select Case g_rRegister
                Case clsLicensing.Register.Expired
                    'Application has expired show Expired form.
                    g_rRegister = clsLicensing.Register.Expired
                    Me.Close()
                Case clsLicensing.Register.NotRegistered
                    'Application not been Registered so show Not Registered form.
                    Me.Close()
                ' Only this branch persists anything. Both the field name and its value are
                ' encrypted, so frmLicensing_Load must decrypt column 0 before it can match the
                ' names.
                Case clsLicensing.Register.Registered
                    'When user entered correct Activation code. Save details into tblLicense.
                    'Save Company into tblLicense
                    strEncryptString = rSec.DESEncryptString("Company")
                    strTemp = rSec.DESEncryptString(Me.txtCompany.Text)
                    Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                    'Save Address into tblLicense
                    strEncryptString = rSec.DESEncryptString("Address")
                    strTemp = rSec.DESEncryptString(Me.txtAddress.Text)
                    Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                    'Save Contact into tblLicense
                    strEncryptString = rSec.DESEncryptString("Contact")
                    strTemp = rSec.DESEncryptString(Me.txtContactName.Text)
                    Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                    'Save Phone into tblLicense
                    strEncryptString = rSec.DESEncryptString("Phone")
                    strTemp = rSec.DESEncryptString(Me.txtPhone.Text)
                    Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                    'Save Email into tblLicense
                    strEncryptString = rSec.DESEncryptString("Email")
                    strTemp = rSec.DESEncryptString(Me.txtEmail.Text)
                    Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                    ' The PC-count check replaces the Registered status, so the caller sees its
                    ' result rather than Registered.
                    g_rRegister = rLic.CheckNumberOfPCs

                    Me.Close()
                Case clsLicensing.Register.Requested
                    'When License is requested, It allows users Full Access.
                    Me.Close()
                Case clsLicensing.Register.Trial
                    'When Trial key has been entered.
                    g_rRegister = clsLicensing.Register.Trial
                    Me.Close()
                Case Else
                    Me.Close()
            End Select
        End If
    End Sub

    Private Sub btn30Trial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn30Trial.Click
        Dim rLic As New clsLicensing
        Dim rSec As New clsSecurity
        Dim rActivation As clsLicensing.Method
        Dim strEncryptString, strTemp As String


        ' If the option value matches none of the three cases, rActivation keeps its default zero
        ' value.
        If ValidateForm() Then
            'Send 30 days Request License mail
            Select Case Me.optActivation.Value
                Case "Internet" : rActivation = clsLicensing.Method.Internet
                Case "Fax" : rActivation = clsLicensing.Method.Fax
                Case "Email" : rActivation = clsLicensing.Method.Email
            End Select

            ' The details are stored only when the request succeeds, so a failed send leaves the
            ' table unchanged and the form still editable. The first row records when the request
            ' was made, formatted day-first.
            If rLic.RequestLicense(rActivation, True, Me.txtCompany.Text) Then
                'Update License detail into tblLicense
                strEncryptString = rSec.DESEncryptString("Request 30 days")
                strTemp = rSec.DESEncryptString(Format(Now, "dd/MM/yyyy hh:mm:ss"))
                Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                'Save Company into tblLicense
                strEncryptString = rSec.DESEncryptString("Company")
                strTemp = rSec.DESEncryptString(Me.txtCompany.Text)
                Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                'Save Address into tblLicense
                strEncryptString = rSec.DESEncryptString("Address")
                strTemp = rSec.DESEncryptString(Me.txtAddress.Text)
                Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                'Save Contact into tblLicense
                strEncryptString = rSec.DESEncryptString("Contact")
                strTemp = rSec.DESEncryptString(Me.txtContactName.Text)
                Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                'Save Phone into tblLicense
                strEncryptString = rSec.DESEncryptString("Phone")
                strTemp = rSec.DESEncryptString(Me.txtPhone.Text)
                Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                'Save Email into tblLicense
                strEncryptString = rSec.DESEncryptString("Email")
                strTemp = rSec.DESEncryptString(Me.txtEmail.Text)
                Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strTemp)

                ' This message is shown only after all six rows have been written.
                MsgBox("Your request has been sent to Valtatia. You will receive an activation key in your email.")
            End If

        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The chosen file's path goes to ValidateLicenseKey, and its return value is not used here.
    ''' Cancelling the dialog does nothing.
    ''' </summary>
    Private Sub btnGenerateCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateCode.Click
        Dim rLic As New clsLicensing
        Dim strCode As String

        Using dlgOpen As New OpenFileDialog
            If dlgOpen.ShowDialog = DialogResult.OK Then
                strCode = dlgOpen.FileName

                rLic.ValidateLicenseKey(strCode)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' This writes three fixed rows: company, a trial flag of "1", and an expiry date. The date
    ''' literal is parsed by CDate using the current culture, then reformatted day-first. Any
    ''' exception is swallowed, so a failure partway through leaves the earlier rows in place with
    ''' no message.
    ''' </summary>
    Private Sub btnGenerateActiveCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateActiveCode.Click
        Dim rSec As New clsSecurity
        Dim strEncrypt As String
        Dim strEncryptString As String

        Try

            strEncryptString = rSec.DESEncryptString("Company")
            strEncrypt = rSec.DESEncryptString("Valtatia")
            Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strEncrypt)

            strEncryptString = rSec.DESEncryptString("IsTrial")
            strEncrypt = rSec.DESEncryptString("1")
            Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strEncrypt)

            strEncryptString = rSec.DESEncryptString("ExpireDate")
            strEncrypt = rSec.DESEncryptString(Format(CDate("12/10/2008"), "dd/MM/yyyy"))
            Call clsDatabaseFunctions.LicenseInsert(strEncryptString, strEncrypt)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The icon sits to the left of the control. An error text of Nothing removes the icon, which
    ''' is how ValidateForm clears fields that now pass.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        Me.epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub

End Class
