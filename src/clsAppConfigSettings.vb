''' <summary>
''' Reads and writes the appSettings of the program's own .config file.
''' </summary>
Public Class clsAppConfigSettings

    ''' <summary>
    ''' Returns the value kept under strKey, or Nothing when there is no such key.
    ''' </summary>
    Public Shared Function ReadSetting(ByVal strKey As String) As String
        ' Read from the file itself: under Mono, RefreshSection does not renew
        ' ConfigurationManager.AppSettings, which would keep returning the value from the start.
        Dim kvSetting As System.Configuration.KeyValueConfigurationElement = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None).AppSettings.Settings(strKey)
        Return If(kvSetting Is Nothing, Nothing, kvSetting.Value)
    End Function

    ''' <summary>
    ''' Keeps strValue under strKey in the .config file, adding the key or replacing its value.
    ''' </summary>
    Public Shared Sub WriteSetting(ByVal strKey As String, ByVal strValue As String)
        Dim cfgFile As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
        cfgFile.AppSettings.Settings.Remove(strKey)
        cfgFile.AppSettings.Settings.Add(strKey, strValue)
        cfgFile.Save(System.Configuration.ConfigurationSaveMode.Modified)
        ' Renews the cached section for any code that reads ConfigurationManager.AppSettings.
        System.Configuration.ConfigurationManager.RefreshSection("appSettings")
    End Sub

End Class
