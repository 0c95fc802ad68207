Imports System.Configuration

Partial Friend NotInheritable Class SettingsOffline

    ''' <summary>
    ''' Mono's settings provider saves every setting that still holds its default as an empty value,
    ''' which then comes back instead of the default. Each setting is set to its value before saving.
    ''' </summary>
    Public Overrides Sub Save()
        For Each setting As SettingsProperty In Properties
            Me(setting.Name) = Me(setting.Name)
        Next
        MyBase.Save()
    End Sub
End Class
