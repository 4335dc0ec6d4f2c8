Imports System
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Turns strings into Base64 DES ciphertext and back with a key and IV held as ASCII bytes in
''' module fields. Both DES functions build a fresh provider through SetEnc, push the bytes through
''' a CryptoStream that writes into a MemoryStream, and return an empty string if anything throws.
''' Because both sides share the same key and IV, DESDecryptString reverses DESEncryptString. The
''' RSA functions create a provider with a newly generated key on every call, run it, and return
''' their input string unchanged.
''' </summary>
Module mdlEncryption
    ''' <summary>
    ''' Shared by both DES functions and replaced with a new provider on every call.
    ''' </summary>
    Private mCSP As SymmetricAlgorithm

    Private ByteConverter As New System.Text.ASCIIEncoding
    ''' <summary>
    ''' DES needs an 8-byte key and IV; if these ASCII byte arrays are another length, the Key or IV
    ''' setter throws and the caller gets an empty string.
    ''' </summary>
    Private mCSPKey As Byte() = ByteConverter.GetBytes("<DESKEY>")
    Private mCSPIV As Byte() = ByteConverter.GetBytes("<DES_IV>")

    Public Function DESEncryptString(ByVal strData As String) As String

        Dim strResults As String = ""

        Try
            ' False selects single DES from SetEnc.
            mCSP = SetEnc(False)
            mCSP.Key = mCSPKey
            mCSP.IV = mCSPIV

            ' Encrypt
            Dim ict As ICryptoTransform = mCSP.CreateEncryptor(mCSP.Key, mCSP.IV)
            ' For example, "abc" becomes 3 UTF-8 bytes, which the provider's default padding fills
            ' out to one 8-byte block, giving a 12-character Base64 result.
            Dim ibytArray As Byte() = System.Text.Encoding.UTF8.GetBytes(strData)
            ' Get the bytes to encrypt()
            Dim msT As New MemoryStream
            ' The memory stream that contains encrypted data
            Dim csT As New CryptoStream(msT, ict, CryptoStreamMode.Write)
            csT.Write(ibytArray, 0, ibytArray.Length)
            ' Writes the padded final block; without it, a trailing partial block would never
            ' reach the memory stream.
            csT.FlushFinalBlock()
            csT.Close()
            strResults = Convert.ToBase64String(msT.ToArray)
        Catch ex As Exception
            ' Parsing error
        End Try
        ' Even an empty input encrypts to one padding block, so an empty result only comes from an
        ' exception.
        Return strResults
    End Function

    Public Function DESDecryptString(ByVal strData As String) As String

        Dim strResults As String = ""

        Try
            mCSP = SetEnc(False)
            mCSP.Key = mCSPKey
            mCSP.IV = mCSPIV

            ' Decrypt
            Dim ict As ICryptoTransform = mCSP.CreateDecryptor(mCSP.Key, mCSP.IV)
            ' Text that is not valid Base64 throws here and the function returns an empty string.
            Dim ibytArray As Byte() = Convert.FromBase64String(strData)
            Dim msT As New MemoryStream
            Dim csT As New CryptoStream(msT, ict, CryptoStreamMode.Write)
            csT.Write(ibytArray, 0, ibytArray.Length)
            ' Wrong key bytes or altered ciphertext usually surface here as a padding error, which
            ' also yields an empty string.
            csT.FlushFinalBlock()
            csT.Close()
            strResults = System.Text.Encoding.UTF8.GetString(msT.ToArray)
        Catch ex As Exception
            ' Parsing error
        End Try
        Return strResults
    End Function

    ''' <summary>
    ''' True gives Triple DES and False gives DES; if construction throws, it falls back to DES.
    ''' </summary>
    Private Function SetEnc(ByVal blnTripleDES As Boolean) As SymmetricAlgorithm
        ' Internal function used by Encrypt/Decrypt procedures
        Try
            If blnTripleDES = False Then
                SetEnc = New System.Security.Cryptography.DESCryptoServiceProvider
            Else
                SetEnc = New System.Security.Cryptography.TripleDESCryptoServiceProvider
            End If
        Catch ex As Exception
            SetEnc = New System.Security.Cryptography.DESCryptoServiceProvider
        End Try
    End Function


    ''' <summary> 
    ''' Function to encrypt data. 
    ''' </summary> 
    ''' <param name="strData">The data to encrypt.</param> 
    Public Function RSAEncrypt(ByVal strData As String) As String

        Try
            Dim ByteConverter As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
            Dim Data As Byte() = ByteConverter.GetBytes(strData) ' Create a new instance of the RSACryptoServiceProvider 
            Dim rsa As System.Security.Cryptography.RSACryptoServiceProvider _
                            = New System.Security.Cryptography.RSACryptoServiceProvider 'Encrypt data 
            ' False requests PKCS#1 v1.5 padding; the key pair is generated fresh for this
            ' provider, so nothing outside this call holds it.
            Dim EncryptedData As Byte() = rsa.Encrypt(Data, False)
            ByteConverter.GetString(EncryptedData)
        Catch ex As Exception
            ' Parsing error
        End Try
        ' The encrypted bytes are not kept, so the caller receives the same text it passed in.
        Return strData

    End Function

    ''' <summary> 
    ''' Funtion to decrypt data. 
    ''' </summary> 
    ''' <param name="strData">An encrypted data.</param> 
    Public Function RSADecrypt(ByVal strData As String) As String

        Try
            Dim ByteConverter As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
            Dim Data As Byte() = ByteConverter.GetBytes(strData) ' Create a new instance of the RSACryptoServiceProvider 
            Dim rsa As System.Security.Cryptography.RSACryptoServiceProvider _
                            = New System.Security.Cryptography.RSACryptoServiceProvider 'Decrypt data 
            ' Decrypts with a newly generated key, not one used by RSAEncrypt.
            Dim DecryptedData As Byte() = rsa.Decrypt(Data, False)
            ByteConverter.GetString(DecryptedData)
        Catch ex As Exception
            ' Parsing error
        End Try
        Return strData
    End Function

End Module
