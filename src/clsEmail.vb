' Sends one mail message over SMTP, but only after confirming that a particular Windows service is
' installed and running. SendEmail first calls CheckSMTPService, then builds a MailMessage from
' the private fields, adds file attachments when blnAttachment is set, passes the stored password
' through clsSecurity, and sends. Results come back as Error_codes values. Exceptions raised while
' sending become Error_Sending_Email, but errors thrown while building addresses or attachments
' reach the caller.
Imports System.Text
Imports System.Net
Imports System.Net.Mail
Public Class clsEmail
#Region " Declarations - clsEmail "
    ''' <summary>
    ''' Working list of Attachment objects built from the paths in arrAttachments, recreated on each
    ''' send that has blnAttachment set.
    ''' </summary>
    Private arlAttachments As ArrayList
    Private strAddressFrom As String = ""
    Private strAddressTo As String = ""
    Private strCC As String = ""
    Private strBCC As String = ""
    Private strSubject As String = ""
    Private strBody As String = ""
    Private strPassword As String = ""
    Private strServer As String = ""
    Private strUser As String = ""
    Private arrAttachments() As String
    Private blnAttachment As Boolean

#End Region

#Region " Methods - clsEmail "

    Public Sub New(ConnectionString As String, strAttachments As String)

    End Sub
    Public Function SendEmail() As Error_codes
        Dim mySTB As New StringBuilder
        Dim l_Err_Code As Error_codes
        Dim I As Integer
        Dim Sec As New clsSecurity

        ' The service check runs before any field is validated, so a missing recipient is reported
        ' only once the service is confirmed.
        l_Err_Code = CheckSMTPService()
        If l_Err_Code <> Error_codes.No_Error Then
            Return l_Err_Code
        End If

        mySTB.Append(strBody)
        mySTB.Append(vbCrLf)

        If String.IsNullOrEmpty(strAddressTo) Then
            l_Err_Code = Error_codes.No_Email_Address

            Return l_Err_Code
        End If

        ' The MailMessage and MailAddress constructions here sit outside the Try below, so an
        ' empty sender or a malformed address throws to the caller instead of returning an error
        ' code. CC and BCC each hold exactly one address.
        Dim Email As New MailMessage(Trim(strAddressFrom), Trim(strAddressTo))

        With Email
            If Not String.IsNullOrEmpty(strCC) Then
                .CC.Add(New MailAddress(Trim(strCC)))
            End If

            If Not String.IsNullOrEmpty(strBCC) Then
                .Bcc.Add(New MailAddress(Trim(strBCC)))
            End If

            .Subject = Trim(strSubject)
            .Body = mySTB.ToString

            If blnAttachment Then

                arlAttachments = New ArrayList

                ' Each entry of arrAttachments is treated as a file path, and the Attachment
                ' constructor opens that file here, so a missing file throws to the caller.
                If Not IsNothing(arrAttachments) Then
                    For I = 0 To arrAttachments.Length - 1
                        arlAttachments.Add(New Attachment(arrAttachments(I)))
                    Next
                End If
                If Not IsNothing(arlAttachments) Then
                    For Each Attachment As Attachment In arlAttachments
                        .Attachments.Add(Attachment)
                    Next
                End If

            End If

        End With


        Try
            Dim SMTPMail As New SmtpClient(strServer)

            ' The decrypted result is written back into strPassword before the credentials are
            ' built.
            strPassword = Sec.DESDecryptString(strPassword)
            SMTPMail.Credentials = New Net.NetworkCredential(strUser, strPassword)
            SMTPMail.Send(Email)
            l_Err_Code = Error_codes.No_Error

        Catch ex As Exception
            l_Err_Code = Error_codes.Error_Sending_Email
        Finally
            ' Disposing the message also disposes its attachments, which releases the files they
            ' opened.
            Email.Dispose()
        End Try

        Return l_Err_Code
    End Function

    Private Function CheckSMTPService() As Error_codes
        Dim myServices() As ServiceProcess.ServiceController = ServiceProcess.ServiceController.GetServices()
        Dim myService As ServiceProcess.ServiceController = Nothing
        Dim blnFound As Boolean = False
        Try
            For Each myService In myServices
                If myService.ServiceName.ToLower = "smtpsvc" Then
                    blnFound = True
                    Exit For
                End If
            Next

            If Not blnFound Then
                Return Error_codes.No_Service_Installed
            End If

            ' If the service is found and already running, the function ends without a Return and
            ' yields the enum default, 0, which is No_Error.
            If myService.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                Try
                    myService.Start()
                    Return Error_codes.No_Error
                Catch
                    Return Error_codes.Cant_Start_Service
                End Try
            End If
        Finally
            ' Every controller returned by GetServices is disposed here, including the matched
            ' one, after its status has been read.
            For Each svc As ServiceProcess.ServiceController In myServices
                svc.Dispose()
            Next
        End Try

    End Function

#End Region

#Region " Others - clsEmail "

    Public Enum Error_codes
        No_Error = 0
        No_Service_Installed = 1
        Cant_Start_Service = 2
        No_Email_Address = 3
        Error_Sending_Email = 4
    End Enum


#End Region

End Class
