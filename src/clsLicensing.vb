Imports System
Imports System.Net.Sockets
Imports System.IO
Imports System.Management

Public Class clsLicensing

    Public Enum Register
        Trial = 0
        Registered = 1
        NotRegistered = 2
        Expired = 3
        Requested = 4
        ExceedLimit = 5

    End Enum

    Public Enum Method
        Internet = 0
        Fax = 1
        Email = 2
    End Enum

    ''' <summary>
    ''' Each holds the DES-encrypted form of a fixed label, computed once per instance by the
    ''' constructor.
    ''' </summary>
    Private strLicensingCode As String
    Private strPCInstalled As String
    Private strPCLisence As String

    Public Sub New()
        With New clsSecurity
            strLicensingCode = .DESEncryptString("Licensing Code")
            strPCInstalled = .DESEncryptString("PC Installed")
            strPCLisence = .DESEncryptString("PC Lisence")
        End With
    End Sub

    ''' <summary>
    ''' Returns the decrypted fourth line of strFile, the line where CreateLicenseFile puts its
    ''' data, after skipping three lines. A missing file or read error gives an empty string. An
    ''' absent or undecryptable fourth line also gives an empty string, since DESDecryptString
    ''' catches its own errors and returns empty text.
    ''' </summary>
    Private Function ReadKeyFile(ByVal strFile As String) As String
        Dim strKey As String
        Dim strResult As String

        With New clsSecurity
            Try
                Using sr As StreamReader = File.OpenText(strFile)
                    sr.ReadLine()
                    sr.ReadLine()
                    sr.ReadLine()
                    strKey = sr.ReadLine
                    sr.Close()
                End Using

                strResult = .DESDecryptString(strKey)

            Catch ex As Exception
                strResult = ""
            End Try
        End With

        Return strResult
    End Function

#Region "Activation Key"

    Public Function ValidateLicenseKey(ByVal strFile As String) As String
        Dim strKey As String
        With New clsSecurity
            Try
                ' 0, Date, 3 PC
                If Split(ReadKeyFile(strFile), "!")(0) Then
                    ' The plain key is "!"-joined fields: "0", a date fifty years ahead in
                    ' dd/MM/yyyy form and, in this branch only, "3". CheckActivationKey reads
                    ' these back as trial flag, expiry date and PC limit.
                    strKey = .DESEncryptString("0!" & Format(Date.Now.AddYears(50), "dd/MM/yyyy") & "!3")
                    CreateSerLicenseFile("D:\", strKey, True)
                Else
                    strKey = .DESEncryptString("0!" & Format(Date.Now.AddYears(50), "dd/MM/yyyy"))
                    CreateSerLicenseFile("D:\", strKey, True)
                End If

            Catch ex As Exception
                ExceptionHandler(ex)
            End Try

        End With

        Return strFile
    End Function

    ''' <summary>
    ''' Writes "Activate Key.lic" into strPath, joined by plain concatenation, so strPath must end
    ''' with a separator. After a header chosen by IsTrial and four more lines, the key follows as
    ''' four tab-separated six-character chunks. Any error is silently ignored.
    ''' </summary>
    Private Sub CreateSerLicenseFile(ByVal strPath As String, ByVal strKey As String, ByVal IsTrial As Boolean)
        Dim strFileName As String

        With New clsSecurity
            Try
                strFileName = strPath & "Activate Key.lic"

                ' Create a file to write to.
                Using sw As StreamWriter = File.CreateText(strFileName)
                    If IsTrial Then
                        sw.WriteLine("Activate Key - for 30 days trial")
                    Else
                        sw.WriteLine("Activate Key - Activation")
                    End If
                    sw.WriteLine("__________________________________________________")
                    sw.WriteLine("")
                    sw.WriteLine("Code")
                    sw.WriteLine("")
                    sw.Write(vbTab)
                    ' Mid is 1-based and clips at the string's end: chunks are characters 1-6,
                    ' 7-12, 13-18 and 19-24, so a 16-character key leaves the last chunk empty and
                    ' characters past 24 are not written.
                    sw.Write(Mid(strKey, 1, 6))
                    sw.Write(vbTab)
                    sw.Write(Mid(strKey, 7, 6))
                    sw.Write(vbTab)
                    sw.Write(Mid(strKey, 13, 6))
                    sw.Write(vbTab)
                    sw.Write(Mid(strKey, 19, 6))
                    sw.WriteLine("")
                    sw.Flush()
                    sw.Close()
                End Using

            Catch ex As Exception

            End Try
        End With
    End Sub
#End Region

#Region "Check Registration"

    ''' <summary>
    ''' Returns True as soon as any local MAC address, encrypted on its own, finds a row through
    ''' LicenseGetDataset with an empty first argument; a failed address read or any exception gives
    ''' False.
    ''' </summary>
    Private Function CheckMacAddresses() As Boolean
        Dim blnCanRegister As Boolean
        Dim strMacAddress As String = ""

        With New clsSecurity
            Dim strMacAddresses() As String
            Dim i As Integer
            Dim dsTempData As DataSet

            Try
                blnCanRegister = False
                If GetMacAddresses(strMacAddress) Then
                    strMacAddresses = Split(strMacAddress, "?")

                    For i = 0 To strMacAddresses.Length - 1
                        dsTempData = clsDatabaseFunctions.LicenseGetDataset("", .DESEncryptString(strMacAddresses(i)))
                        If dsTempData.Tables(0).Rows.Count > 0 Then
                            blnCanRegister = True
                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
                blnCanRegister = False
            End Try
        End With


        Return blnCanRegister
    End Function

    ''' <summary>
    ''' Folds every license row into one status after decrypting key and value. A "Request 30 days"
    ''' row returns Requested at once, and for IsTrial and ExpireDate the last matching row wins. An
    ''' empty table gives NotRegistered, while no ExpireDate row leaves intDays at 0, reported as
    ''' Expired. intDaysRemain is written only when days remain.
    ''' </summary>
    Public Function CheckIfRegistered(Optional ByRef intDaysRemain As Integer = 0) As Register
        Dim strKey As String
        Dim strValue As String
        Dim blnIsTrial As Boolean
        Dim intDays As Integer

        With New clsSecurity
            Using dtbData = clsDbxLicenses.GetDataTable
                If dtbData.Rows.Count < 1 Then
                    CheckIfRegistered = Register.NotRegistered
                    Exit Function
                Else
                    For Each drvData As clsDbxLicenses.clsDrxLicenses In dtbData.Rows
                        strKey = .DESDecryptString(drvData.LicenseKey)
                        strValue = .DESDecryptString(drvData.LicenseValue)
                        Select Case strKey
                            Case "Company"

                            Case "Request 30 days"
                                CheckIfRegistered = Register.Requested
                                Exit Function
                            Case "IsTrial"
                                ' CheckActivationKey stores "1" or "0" here; other non-numeric
                                ' text throws out of this method, as nothing here catches it.
                                If strValue Then
                                    blnIsTrial = True
                                Else
                                    blnIsTrial = False
                                End If
                            Case "ExpireDate"
                                ' Whole calendar days from now to expiry: three days ahead gives
                                ' 3, today or earlier gives 0 or less, treated as expired below.
                                ' CDate uses the current culture while CheckActivationKey stores
                                ' dd/MM/yyyy, so both must agree on day/month order.
                                intDays = CInt(DateDiff(DateInterval.Day, Now, CDate(strValue)))
                        End Select
                    Next
                End If
            End Using

            If blnIsTrial Then
                If intDays > 0 Then
                    intDaysRemain = intDays
                    CheckIfRegistered = Register.Trial
                Else
                    CheckIfRegistered = Register.Expired
                End If
            Else
                If intDays > 0 Then
                    intDaysRemain = intDays
                    ' A non-trial license with days left is still ExceedLimit unless one of this
                    ' machine's MAC addresses is on record.
                    If CheckMacAddresses() Then
                        CheckIfRegistered = Register.Registered
                    Else
                        CheckIfRegistered = Register.ExceedLimit
                    End If

                Else
                    CheckIfRegistered = Register.Expired
                End If
            End If
        End With
    End Function


    ''' <summary>
    ''' Claims a PC slot for this machine: the decrypted NumberOfPCs value N bounds slots MAC1 to
    ''' MACN, and each occupied one lowers intRemain. Example: N = 3 with MAC1 and MAC2 taken leaves
    ''' intRemain 1, so the new slot is MAC(3 - 1 + 1) = MAC3. This numbering assumes taken slots
    ''' run from MAC1 upward without gaps.
    ''' </summary>
    Public Function CheckNumberOfPCs() As Register
        Dim dsPCLimit As DataSet
        Dim dsMac As DataSet
        Dim strMacAddress As String = ""
        Dim strEncMac As String = ""
        Dim intMacNum As Integer
        Dim intRemain As Integer
        Dim strCheck As String = ""

        With New clsSecurity
            strCheck = .DESEncryptString("NumberOfPCs")
            dsPCLimit = clsDatabaseFunctions.LicenseGetDataset(strCheck, "")
            If dsPCLimit.Tables(0).Rows.Count = 1 Then
                Try
                    ' Column 1 holds the encrypted value; if it decrypts to non-numeric text, CInt
                    ' throws and the Catch returns ExceedLimit.
                    intMacNum = CInt(.DESDecryptString(dsPCLimit.Tables(0).Rows(0).Item(1)))
                    intRemain = intMacNum

                    For i = 1 To intMacNum
                        strCheck = .DESEncryptString("MAC" & i.ToString)
                        dsMac = clsDatabaseFunctions.LicenseGetDataset(strCheck, "")
                        If dsMac.Tables(0).Rows.Count = 1 Then
                            intRemain = intRemain - 1
                            If intRemain = 0 Then
                                CheckNumberOfPCs = Register.ExceedLimit
                                Exit For
                            End If
                        End If
                    Next

                    ' Registered is returned whether or not the addresses can be read; if
                    ' GetMacAddresses fails, no slot row is inserted.
                    If intRemain > 0 Then
                        CheckNumberOfPCs = Register.Registered
                        strCheck = .DESEncryptString("MAC" & (intMacNum - intRemain + 1).ToString)
                        If GetMacAddresses(strMacAddress) Then
                            Dim strMacAddresses() As String

                            strMacAddresses = Split(strMacAddress, "?")
                            For i = 0 To strMacAddresses.Length - 1
                                ' Each address is encrypted separately and the Base64 results are
                                ' joined with no separator into one stored value.
                                If String.IsNullOrEmpty(strEncMac) Then
                                    strEncMac = .DESEncryptString(strMacAddresses(i))
                                Else
                                    strEncMac = strEncMac & .DESEncryptString(strMacAddresses(i))
                                End If
                            Next

                            clsDatabaseFunctions.LicenseInsert(strCheck, strEncMac)
                        End If
                    End If

                Catch ex As Exception
                    CheckNumberOfPCs = Register.ExceedLimit
                End Try
            Else
                CheckNumberOfPCs = Register.ExceedLimit
            End If
        End With

    End Function

#End Region

    ''' <summary>
    ''' Decrypts an activation key of "!"-separated fields and records it as encrypted license rows.
    ''' A True first field stores IsTrial "1" and ExpireDate. A False one also stores NumberOfPCs
    ''' from the third field, so "0!&lt;date&gt;!3" stores a limit of "3" and returns Registered. A
    ''' missing field, bad date or unconvertible flag returns Expired, and rows already inserted
    ''' stay.
    ''' </summary>
    Public Function CheckActivationKey(ByVal strEncKey As String) As Register
        Dim strValue As String
        Dim strDecypted As String

        With New clsSecurity
            strDecypted = .DESDecryptString(strEncKey)

            Dim strkeys() As String = Split(strDecypted, "!")
            Try
                If strkeys(0) Then
                    Dim strKey As String
                    strKey = .DESEncryptString("IsTrial")
                    strValue = .DESEncryptString("1")
                    clsDatabaseFunctions.LicenseInsert(strKey, strValue)

                    strKey = .DESEncryptString("ExpireDate")
                    ' Parsed with the current culture and rewritten as dd/MM/yyyy, the form
                    ' CheckIfRegistered reads back.
                    strValue = .DESEncryptString(Format(CDate(strkeys(1)), "dd/MM/yyyy"))
                    clsDatabaseFunctions.LicenseInsert(strKey, strValue)

                    CheckActivationKey = Register.Trial

                Else
                    Dim strKey As String
                    strKey = .DESEncryptString("IsTrial")
                    strValue = .DESEncryptString("0")
                    clsDatabaseFunctions.LicenseInsert(strKey, strValue)

                    strKey = .DESEncryptString("ExpireDate")
                    strValue = .DESEncryptString(Format(CDate(strkeys(1)), "dd/MM/yyyy"))
                    clsDatabaseFunctions.LicenseInsert(strKey, strValue)

                    strKey = .DESEncryptString("NumberOfPCs")
                    strValue = .DESEncryptString(strkeys(2))
                    clsDatabaseFunctions.LicenseInsert(strKey, strValue)

                    CheckActivationKey = Register.Registered
                End If


            Catch ex As Exception
                CheckActivationKey = Register.Expired
            End Try
        End With

    End Function

    ''' <summary>
    ''' Queries WMI for Win32_NetworkAdapter and appends each non-null MACAddress to the ByRef
    ''' string, joined by "?"; callers pass it empty. On failure it returns False and the string
    ''' holds the exception message, which RequestLicense shows.
    ''' </summary>
    Private Function GetMacAddresses(ByRef strMACAddresses As String) As Boolean
        Dim objMOS As ManagementObjectSearcher = Nothing
        Dim objMOC As ManagementObjectCollection = Nothing
        Dim objMO As ManagementObject = Nothing

        Try
            objMOS = New ManagementObjectSearcher("Select * From Win32_NetworkAdapter")
            objMOC = objMOS.Get()
            For Each objMO In objMOC
                If objMO("MACAddress") IsNot Nothing Then
                    If String.IsNullOrEmpty(strMACAddresses) Then
                        strMACAddresses = objMO("MACAddress").ToString
                    Else
                        strMACAddresses = strMACAddresses & "?" & objMO("MACAddress").ToString
                    End If
                End If
            Next

            Return True

        Catch ex As Exception
            GetMacAddresses = False
            strMACAddresses = ex.Message
        Finally
            objMOS.Dispose()
            objMOS = Nothing
            objMO.Dispose()
            objMO = Nothing
        End Try
    End Function

#Region "License Request Key"
    ''' <summary>
    ''' Writes "Request Key.lic" into strPath as a header chosen by IsTrial, a rule line, a blank
    ''' line and strEncData on the fourth line, the layout ReadKeyFile expects; errors are silently
    ''' ignored.
    ''' </summary>
    Private Sub CreateLicenseFile(ByVal strPath As String, ByVal strEncData As String, ByVal IsTrial As Boolean)
        Dim strFileName As String

        With New clsSecurity
            Try
                strFileName = strPath & "Request Key.lic"

                ' Create a file to write to.
                Using sw As StreamWriter = File.CreateText(strFileName)
                    If IsTrial Then
                        sw.WriteLine("Request License 30 days trial")
                    Else
                        sw.WriteLine("Request License - Activation")
                    End If

                    sw.WriteLine("__________________________________________________")
                    sw.WriteLine("")
                    sw.WriteLine(strEncData)
                    sw.Flush()
                    sw.Close()
                End Using

            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Encrypts "1!" for a trial or "0!" otherwise, followed by company, machine name and MAC list;
    ''' only the trial path writes a request file. If the addresses cannot be read, Exit Function
    ''' returns the Boolean default, False.
    ''' </summary>
    Public Function RequestLicense(ByVal md As Method, ByVal blnTrial As Boolean, ByVal strCompanyName As String) As Boolean
        With New clsSecurity
            Dim strMacAddress As String = ""
            Dim strDetails As String
            Dim strEncData As String

            Try
                If Not (GetMacAddresses(strMacAddress)) Then
                    MsgBox(strMacAddress)
                    Exit Function
                Else
                    ' MACs inside the third field are separated by "?", so they do not split on
                    ' "!"; a company name containing "!" would shift the fields.
                    strDetails = strCompanyName & "!" & My.Computer.Name & "!" & strMacAddress
                End If

                If blnTrial Then
                    strEncData = .DESEncryptString("1!" & strDetails)
                    CreateLicenseFile("d:\", strEncData, True)
                    Select Case md
                        Case Method.Internet
                        Case Method.Fax
                        Case Method.Email
                    End Select
                Else

                    strEncData = .DESEncryptString("0!" & strDetails)
                    Select Case md
                        Case Method.Internet
                        Case Method.Fax
                        Case Method.Email
                    End Select
                End If

                Return True

            Catch ex As Exception
                Return False
            End Try
        End With
    End Function

#End Region

    Public Shared Sub SendMail(ByVal strFrom As String, ByVal strTo As String, ByVal strCC As String, ByVal strSubject As String, ByVal strBody As String, ByVal strAttachments As String, ByVal strSMTPServer As String)
    End Sub
End Class
