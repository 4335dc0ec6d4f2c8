#If _MyType <> "Empty" Then

''' <summary>
''' Module that holds the application settings loaded at startup.
''' </summary>
''' <remarks></remarks>
Module MyAppSettingsModule

    Friend g_AppSettings As clsSettings = clsSettings.LoadSettings

End Module

#End If
