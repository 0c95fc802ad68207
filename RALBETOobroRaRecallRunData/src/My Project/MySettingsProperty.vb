Namespace My

    ''' <summary>
    ''' My.Settings is the program's settings class, SettingsOffline.
    ''' </summary>
    <HideModuleName(), DebuggerNonUserCode()>
    Friend Module MySettingsProperty

        <System.ComponentModel.Design.HelpKeyword("My.Settings")>
        Friend ReadOnly Property Settings() As SettingsOffline
            Get
                Return SettingsOffline.Default
            End Get
        End Property

    End Module

End Namespace
