Imports System
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.ASCIIEncoding
Imports System.IO

Public Class clsSecurity
    ''' <summary>
    ''' SetEnc rebuilds mCSP on every encrypt or decrypt call, while the constructor fixes mCSPKey
    ''' and mCSPIV for the instance.
    ''' </summary>
    Private mCSP As SymmetricAlgorithm
    Private mCSPKey As Byte()
    Private mCSPIV As Byte()
    Private ByteConverter As New ASCIIEncoding

    ' Create a class that has an object of type SymmetricAlgorithm
    Public Sub New()
        ' ASCII gives one byte per character and DES takes an 8-byte key and IV, so each literal
        ' must be exactly 8 characters; otherwise assigning Key or IV throws and the methods below
        ' return empty text.
        mCSPKey = ByteConverter.GetBytes("KEY_HERE")
        mCSPIV = ByteConverter.GetBytes("IV_HERE_")
    End Sub

#Region "DES Key"


    ''' <summary>
    ''' UTF-8 text is DES-encrypted with the provider's default CBC mode and PKCS7 padding, then
    ''' Base64-encoded. Every instance uses the same key and IV, so equal input gives equal output,
    ''' which lets the licensing code look rows up by encrypted labels. Example: "IsTrial" is 7
    ''' bytes, padded to 8, giving 12 Base64 characters. Errors go to ExceptionHandler and yield an
    ''' empty string.
    ''' </summary>
    Public Function DESEncryptString(ByVal strData As String) As String
        Dim strEnc As String = ""

        Try
            mCSP = SetEnc(False)
            mCSP.Key = mCSPKey
            mCSP.IV = mCSPIV

            Dim InputStream As Byte()
            Dim EncryptedStream As MemoryStream
            Dim myWriter As CryptoStream

            Dim desEncrypter As ICryptoTransform = mCSP.CreateEncryptor(mCSP.Key, mCSP.IV)
            InputStream = System.Text.Encoding.UTF8.GetBytes(strData)
            EncryptedStream = New MemoryStream()
            myWriter = New CryptoStream(EncryptedStream, desEncrypter, CryptoStreamMode.Write)
            myWriter.Write(InputStream, 0, InputStream.Length)
            myWriter.FlushFinalBlock()
            myWriter.Close()
            strEnc = System.Convert.ToBase64String(EncryptedStream.ToArray())
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

        Return strEnc
    End Function

    ''' <summary>
    ''' Reverses DESEncryptString. Any failure, including Nothing, malformed Base64 or a padding
    ''' error from mismatched data, is swallowed and returns an empty string, which callers cannot
    ''' tell from a real empty value.
    ''' </summary>
    Public Function DESDecryptString(ByVal strData As String) As String
        Dim strDes As String = ""

        Try
            mCSP = SetEnc(False)
            mCSP.Key = mCSPKey
            mCSP.IV = mCSPIV

            Dim InputStream As Byte()
            Dim DecryptedStream As MemoryStream
            Dim myWriter As CryptoStream

            Dim desDecrypter As ICryptoTransform = mCSP.CreateDecryptor(mCSP.Key, mCSP.IV)
            InputStream = System.Convert.FromBase64String(strData)
            DecryptedStream = New MemoryStream()
            myWriter = New CryptoStream(DecryptedStream, desDecrypter, CryptoStreamMode.Write)
            myWriter.Write(InputStream, 0, InputStream.Length)
            myWriter.FlushFinalBlock()
            myWriter.Close()
            strDes = System.Text.Encoding.UTF8.GetString(DecryptedStream.ToArray())
        Catch ex As Exception
        End Try

        Return strDes
    End Function

#End Region

#Region "TripleDES Key"
    ''' <summary>
    ''' Every call in this class passes False, so DES is used; on failure this returns Nothing and
    ''' the caller's next Key assignment throws into its own Catch.
    ''' </summary>
    Private Function SetEnc(ByVal blnTripleDES As Boolean) As SymmetricAlgorithm
        Try
            If blnTripleDES = False Then
                SetEnc = New DESCryptoServiceProvider
            Else
                SetEnc = New TripleDESCryptoServiceProvider
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
            SetEnc = Nothing
        End Try
    End Function

#End Region

#Region "RSA"
    Public Function RSAEncrypt(ByVal strData As String) As String

        Try
            '// Create byte arrays to hold original, encrypted, and decrypted data.
            Dim ByteConverter As New System.Text.ASCIIEncoding
            Dim dataToEncrypt() As Byte = ByteConverter.GetBytes(strData)

            '// Create a new instance of the RSACryptoServiceProvider class.
            Dim RSA As New RSACryptoServiceProvider()

            ' Encrypt data with RSA.Encrypt.
            Dim encryptedData() As Byte = RSA.Encrypt(dataToEncrypt, False)
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

        Return strData
    End Function

    Public Function RSADecrypt(ByVal strData As String) As String
        Try
            '// Create byte arrays to hold original, encrypted, and decrypted data.
            Dim ByteConverter As New System.Text.ASCIIEncoding
            Dim dataToEncrypt() As Byte = ByteConverter.GetBytes(strData)

            '// Create a new instance of the RSACryptoServiceProvider class.
            Dim RSA As New RSACryptoServiceProvider()

            ' Decrypt data with RSA.Decrypt.
            Dim encryptedData() As Byte = RSA.Decrypt(dataToEncrypt, False)
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

        Return strData
    End Function

#End Region
End Class
