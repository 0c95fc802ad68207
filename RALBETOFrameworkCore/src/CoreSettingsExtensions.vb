''' <summary>
''' Extension methods that let any ICoreSettings object set, read, save, reset and reload named
''' settings. Each call goes through CoreSettings.Client, which throws if the instance is Nothing or
''' its ClientId is empty. Objects with the same ClientId therefore share one synchronized
''' CoreSettings store.
''' </summary>
Public Module CoreSettingsExtensions

    <Runtime.CompilerServices.Extension()>
    Public Sub SettingsSet(ByVal instance As ICoreSettings, ByVal settingName As String, ByVal settingValue As Object)
        CoreSettings.Client(instance).Set(settingName, settingValue)
    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Sub SettingsSetDefault(ByVal instance As ICoreSettings, ByVal settingName As String, ByVal defaultValue As Object)
        CoreSettings.Client(instance).SetDefault(settingName, defaultValue)
    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Function SettingsGet(ByVal instance As ICoreSettings, ByVal settingName As String, ByVal defaultValue As Object) As Object
        Return CoreSettings.Client(instance).Get(settingName, defaultValue)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function SettingsGet(ByVal instance As ICoreSettings, ByVal settingName As String) As Object
        ' Uses the default registered earlier with SettingsSetDefault, if any.
        Return CoreSettings.Client(instance).Get(settingName)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Sub SettingsSave(ByVal instance As ICoreSettings)
        CoreSettings.Client(instance).Save()
    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Sub SettingsReset(ByVal instance As ICoreSettings)
        CoreSettings.Client(instance).Reset()
    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Sub SettingsReload(ByVal instance As ICoreSettings)
        CoreSettings.Client(instance).Reload()
    End Sub

End Module
