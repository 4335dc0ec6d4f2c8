Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' XmlSerializer writes the public fields under a root element named Settings; DBSetupPass is
''' excluded below.
''' </summary>
<XmlRoot("Settings")> _
Public Class clsSettings

    Public LoggedInUserName As String = ""
    Public LoggedInPassword As String = ""
    Public LoggedInRememberMe As Boolean = False
    Public ConnectionString As String = ""
    Public FirstRun As Boolean = True 'Flag that is set initially, then un-set after the InitialForm returns

    ''' <summary>
    ''' Only this encrypted form reaches the XML; DBSetupPass converts it in both directions.
    ''' </summary>
    Public EncryptedDBSetupPass As String = "7j1ATX+/W5c="
    Public SoftwareVersion As String = "Single"
    Public DatabaseName As String = "CyrofenQuotationSystem"
    Public SQLServerName As String = ""
    Public SQLDBName As String = ""
    Public SQLUseWindowAuth As Boolean = True
    Public SQLUserName As String = ""
    Public SQLUserPass As String = ""
    Public SQLConnectionTimeOut As String = "30"

    Public CompanyLogoFilePath As String = "Company Logo.png"
    Public EmailTemplateID As Integer = 0
    Public EmailTemplateName As String = ""
    Public EmailFollowupTemplateID As Integer = 0
    Public EmailFollowupTemplateName As String = ""
    Public EnableBCCEmail As Boolean = False
    Public BCCEmailAddress As String = ""

    <XmlIgnore> ' This tells the serializer to ignore this property
    Public Property DBSetupPass As String
        Get
            ' Decrypts on every read and encrypts on every write; no plain value is kept.
            Return DESDecryptString(EncryptedDBSetupPass)
        End Get
        Set(value As String)
            EncryptedDBSetupPass = DESEncryptString(value)
        End Set
    End Property

    ''' <summary>
    ''' Creates the folder if needed and overwrites any existing file, since FileMode.Create
    ''' truncates it; any error is swallowed, so a failed save gives the caller no sign.
    ''' </summary>
    Public Sub SaveSettings()
        Dim file As New FileInfo(SettingsFile)

        If Not file.Directory.Exists Then
            file.Directory.Create()
        End If

        Try
            Using writer As New FileStream(file.FullName, FileMode.Create)

                Dim serializer As New XmlSerializer(GetType(clsSettings))
                serializer.Serialize(writer, Me)
                writer.Flush()
                writer.Close()

            End Using
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' A missing file or any read or deserialization error yields a new instance with initializer
    ''' defaults. Elements absent from the XML also keep those defaults, because the serializer
    ''' constructs the object before filling it.
    ''' </summary>
    Public Shared Function LoadSettings() As clsSettings
        Dim file As New FileInfo(SettingsFile)

        If Not file.Directory.Exists Then
            file.Directory.Create()
        End If

        Try
            If file.Exists Then
                Using writer As New FileStream(file.FullName, FileMode.Open, FileAccess.Read)

                    Dim serializer As New XmlSerializer(GetType(clsSettings))
                    Dim settings As clsSettings = DirectCast(serializer.Deserialize(writer), clsSettings)
                    writer.Close()
                    Return settings

                End Using
            End If

            Return New clsSettings

        Catch ex As Exception
            Return New clsSettings
        End Try

    End Function

    Private Shared ReadOnly Property SettingsFile() As String
        Get
            ' Resolves under the all-users application data folder, so every Windows user on the
            ' machine shares one settings file.
            Return IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "Valtatia\Cyrofen Quote Manager\settings.xml")
        End Get
    End Property

End Class
