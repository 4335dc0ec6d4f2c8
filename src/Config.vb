''' <summary>
''' Reads and writes configuration values stored through clsDbxConfigurations, where a row is found
''' by a key plus a PC name. Each Get method first looks for a row under the current
''' Environment.MachineName. If there is none, it hands off to its GetGlobal counterpart, which
''' looks under the empty PC name and returns the caller's default when that also fails. The integer
''' and float readers fall through in the same way when the stored text does not parse, so a machine
''' row holding "abc" defers to the global row and then to the default. Set methods pass key, PC
''' name and text to clsDbxConfigurations.Update: machine-scoped ones under the machine name, global
''' ones under the empty name. Numbers go in via ToString and come back via TryParse, both using the
''' current culture.
''' </summary>
Public Class Config

    Public Shared Function GetString(ByVal strKey As String, Optional ByVal strDefault As String = "") As String
        Dim rowConfig As clsDbxConfigurations.clsDrxConfigurations

        rowConfig = clsDbxConfigurations.GetDataRow( _
            clsDbxConfigurations.ParamConfigurationKey(strKey), _
            clsDbxConfigurations.ParamConfigurationPC(Environment.MachineName))

        ' A machine row wins even when its value is empty text; only a missing row leads to the
        ' global lookup.
        If Not rowConfig Is Nothing Then
            Return rowConfig.ConfigurationValue
        End If

        Return GetGlobalString(strKey, strDefault)
    End Function

    Public Shared Function GetInteger(ByVal strKey As String, Optional ByVal intDefault As Integer = 0) As Integer
        Dim rowConfig As clsDbxConfigurations.clsDrxConfigurations
        Dim intValue As Integer
        
        rowConfig = clsDbxConfigurations.GetDataRow( _
            clsDbxConfigurations.ParamConfigurationKey(strKey), _
            clsDbxConfigurations.ParamConfigurationPC(Environment.MachineName))

        If Not rowConfig Is Nothing Then
            ' Example: a machine value of "12" returns 12, while "1.5" fails Integer.TryParse, so
            ' the global row and then intDefault are tried instead.
            If Integer.TryParse( rowConfig.ConfigurationValue, intValue) Then
                Return intValue
            End If
        End If
        
        Return GetGlobalInteger(strKey, intDefault)
    End Function
    
    Public Shared Function GetFloat(ByVal strKey As String, Optional ByVal sngDefault As Single = 0) As Single
        Dim rowConfig As clsDbxConfigurations.clsDrxConfigurations
        Dim sngValue As Single
        
        rowConfig = clsDbxConfigurations.GetDataRow( _
            clsDbxConfigurations.ParamConfigurationKey(strKey), _
            clsDbxConfigurations.ParamConfigurationPC(Environment.MachineName))

        If Not rowConfig Is Nothing Then
            If Single.TryParse( rowConfig.ConfigurationValue, sngValue) Then
                Return sngValue
            End If
        End If
        
        Return GetGlobalFloat(strKey, sngDefault)
    End Function
    
    Public Shared Function GetGlobalString(ByVal strKey As String, Optional ByVal strDefault As String = "") As String
        Dim rowConfig As clsDbxConfigurations.clsDrxConfigurations

        rowConfig = clsDbxConfigurations.GetDataRow( _
            clsDbxConfigurations.ParamConfigurationKey(strKey), _
            clsDbxConfigurations.ParamConfigurationPC(""))

        If Not rowConfig Is Nothing Then
            Return rowConfig.ConfigurationValue
        End If

        Return strDefault
    End Function
    
    Public Shared Function GetGlobalInteger(ByVal strKey As String, Optional ByVal intDefault As Integer = 0) As Integer
        Dim rowConfig As clsDbxConfigurations.clsDrxConfigurations
        Dim intValue As Integer
        
        rowConfig = clsDbxConfigurations.GetDataRow( _
            clsDbxConfigurations.ParamConfigurationKey(strKey), _
            clsDbxConfigurations.ParamConfigurationPC(""))

        If Not rowConfig Is Nothing Then
            If Integer.TryParse( rowConfig.ConfigurationValue, intValue) Then
                Return intValue
            End If
        End If
        
        ' Reached both when no global row exists and when its text is not a valid integer.
        Return intDefault
    End Function
    
    Public Shared Function GetGlobalFloat(ByVal strKey As String, Optional ByVal sngDefault As Single = 0) As Single
        Dim rowConfig As clsDbxConfigurations.clsDrxConfigurations
        Dim sngValue As Single
        
        rowConfig = clsDbxConfigurations.GetDataRow( _
            clsDbxConfigurations.ParamConfigurationKey(strKey), _
            clsDbxConfigurations.ParamConfigurationPC(""))

        If Not rowConfig Is Nothing Then
            If Single.TryParse( rowConfig.ConfigurationValue, sngValue) Then
                Return sngValue
            End If
        End If
        
        Return sngDefault
    End Function

    Public Shared Sub SetString(ByVal strKey As String, ByVal strValue As String)
        clsDbxConfigurations.Update(strKey, Environment.MachineName, strValue)
    End Sub

    Public Shared Sub SetInteger(ByVal strKey As String, ByVal intValue As Integer)
        ' Stored as text; GetInteger reads it back with Integer.TryParse under the same machine
        ' name.
        clsDbxConfigurations.Update(strKey, Environment.MachineName, intValue.ToString)
    End Sub

    Public Shared Sub SetFloat(ByVal strKey As String, ByVal sngValue As Single)
        clsDbxConfigurations.Update(strKey, Environment.MachineName, sngValue.ToString)
    End Sub

    Public Shared Sub SetGlobalString(ByVal strKey As String, ByVal strValue As String)
        clsDbxConfigurations.Update(strKey, "", strValue)
    End Sub

    Public Shared Sub SetGlobalInteger(ByVal strKey As String, ByVal intValue As Integer)
        clsDbxConfigurations.Update(strKey, "", intValue.ToString)
    End Sub

    Public Shared Sub SetGlobalFloat(ByVal strKey As String, ByVal sngValue As Single)
        clsDbxConfigurations.Update(strKey, "", sngValue.ToString)
    End Sub

End Class
