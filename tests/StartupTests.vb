' Tests of what the program needs before its first window: a missing or damaged settings file (clsSettings),
' the encryption of the passwords kept there (clsSecurity) and the connection string built from them
' (clsMethods.BuildConnectionString, one test for each of its branches).
Imports System.Data.SqlClient

''' <summary>
''' Each test reaches the real settings file through WithSettingsFile, which saves that file's bytes
''' before the test and puts them back after it, so the program's own settings survive a test run.
''' Tests in the "Settings file" collection never run in parallel with one another, because they all
''' write the same file. The settings and connection-string tests call clsSettings, clsSecurity and
''' clsMethods directly and check their results. They need no database and no window.
''' </summary>
<Collection("Settings file")>
Public Class StartupTests

    ''' <summary>Runs a test on the settings file and puts back whatever was there before.</summary>
    Private Shared Sub WithSettingsFile(ByVal test As Action(Of String))
        ' The path comes from clsSettings itself, through reflection in SettingsFilePath, so the
        ' test touches exactly the file the program loads and saves.
        Dim strFile As String = SettingsFilePath()
        ' Nothing here means no file existed, and the Finally block then deletes whatever the test
        ' created.
        Dim bytKept As Byte() = If(File.Exists(strFile), File.ReadAllBytes(strFile), Nothing)
        Try
            test(strFile)
        Finally
            ' The Finally block restores the file even when an assertion in the test throws.
            If bytKept Is Nothing Then
                If File.Exists(strFile) Then File.Delete(strFile)
            Else
                File.WriteAllBytes(strFile, bytKept)
            End If
        End Try
    End Sub

    <Fact>
    Public Sub MissingOrDamagedSettingsGiveDefaults()
        WithSettingsFile(
            Sub(strFile)
                ' The file is deleted first, so LoadSettings finds no file and must fall back to
                ' its defaults.
                If File.Exists(strFile) Then File.Delete(strFile)
                Dim fresh As clsSettings = clsSettings.LoadSettings()
                Assert.True(fresh.FirstRun)
                Assert.True(fresh.SQLUseWindowAuth)
                Assert.Equal("", fresh.SQLServerName)

                ' This text is XML cut off midway, so parsing fails; the defaults, such as a
                ' timeout of "30", are still expected.
                File.WriteAllText(strFile, "<Settings><FirstRun>not xml")
                Dim damaged As clsSettings = clsSettings.LoadSettings()
                Assert.True(damaged.FirstRun)
                Assert.Equal("30", damaged.SQLConnectionTimeOut)
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsOpenForReadingElsewhereStillLoad()
        WithSettingsFile(
            Sub(strFile)
                Dim saved As New clsSettings With {.FirstRun = False, .SQLServerName = "127.0.0.1,14330"}
                saved.SaveSettings()
                ' another copy of the program reading the settings at the same time
                Using fsOther As New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                    ' This load succeeds only if LoadSettings opens the file for reading alone and
                    ' allows the reader that is already open.
                    Dim loaded As clsSettings = clsSettings.LoadSettings()
                    Assert.False(loaded.FirstRun)
                    Assert.Equal("127.0.0.1,14330", loaded.SQLServerName)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub PasswordEncryptionRoundTrips()
        Dim strPlain As String = "Sécret pass; with = signs"
        Dim strEncrypted As String = New clsSecurity().DESEncryptString(strPlain)

        Assert.NotEqual("", strEncrypted)
        Assert.NotEqual(strPlain, strEncrypted)
        ' DES works on 8-byte blocks, so the decoded ciphertext is a whole number of blocks.
        Assert.Equal(0, Convert.FromBase64String(strEncrypted).Length Mod 8)
        Assert.Equal(strPlain, New clsSecurity().DESDecryptString(strEncrypted))
        ' The same plain text gives the same cipher text on a new instance, so saved passwords can
        ' be compared and decrypted later.
        Assert.Equal(strEncrypted, New clsSecurity().DESEncryptString(strPlain))
        Assert.NotEqual(strEncrypted, New clsSecurity().DESEncryptString(strPlain & "x"))
    End Sub

    <Fact>
    Public Sub DecryptingWhatWasNotEncryptedGivesEmpty()
        ' Input that is not Base64 gives an empty string instead of an exception.
        Assert.Equal("", New clsSecurity().DESDecryptString("not base64 !"))
    End Sub

    <Fact>
    Public Sub SqlLoginConnectionString()
        Dim strConn As String = clsMethods.BuildConnectionString(False, "127.0.0.1,14330", "QuoteTest", "15", "quote user", "pa55")

        Assert.Equal("Data Source=127.0.0.1,14330; Initial Catalog=QuoteTest; User ID=quote user; Password=pa55;Connection Timeout=15", strConn)
        ' Parsing the string back checks that SqlClient reads each part as intended, not only that
        ' the text matches.
        Dim builder As New SqlConnectionStringBuilder(strConn)
        Assert.Equal("127.0.0.1,14330", builder.DataSource)
        Assert.Equal("QuoteTest", builder.InitialCatalog)
        Assert.False(builder.IntegratedSecurity)
        Assert.Equal("quote user", builder.UserID)
        Assert.Equal("pa55", builder.Password)
        Assert.Equal(15, builder.ConnectTimeout)
    End Sub

    <Fact>
    Public Sub WindowsLoginConnectionString()
        ' The user name and password are passed but must not appear in the string under Windows
        ' authentication.
        Dim strConn As String = clsMethods.BuildConnectionString(True, "(local)\SQLEXPRESS", "QuoteTest", "15", "ignored", "ignored")

        Assert.Equal("Data Source=(local)\SQLEXPRESS; Initial Catalog=QuoteTest; Integrated Security=true;Connection Timeout=15", strConn)
        Dim builder As New SqlConnectionStringBuilder(strConn)
        Assert.True(builder.IntegratedSecurity)
        Assert.Equal("", builder.UserID)
    End Sub

    <Fact>
    Public Sub NoServerOrDatabaseGivesNoConnectionString()
        Assert.Equal("", clsMethods.BuildConnectionString(False, "", "QuoteTest", "30", "sa", "pw"))
    End Sub

End Class
