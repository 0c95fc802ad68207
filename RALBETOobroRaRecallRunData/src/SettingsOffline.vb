Partial Friend NotInheritable Class SettingsOffline

    ''' <summary>
    ''' Passes these settings to CoreSettings.KeepDefaults before the base Save writes them.
    ''' </summary>
    Public Overrides Sub Save()
        RALBETO.Framework.Core.CoreSettings.KeepDefaults(Me)
        MyBase.Save()
    End Sub
End Class
