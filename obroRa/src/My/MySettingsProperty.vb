' A repeat of the MySettingsProperty module that Settings.Designer.vb generates; that copy is built.
#If False Then
Namespace My

    <HideModuleName(), DebuggerNonUserCode()>
    Friend Module MySettingsProperty

        <System.ComponentModel.Design.HelpKeyword("My.Settings")>
        Friend ReadOnly Property Settings() As MySettings
            Get
                ' Returns the shared default instance, so every caller sees the same settings
                ' object.
                Return MySettings.Default
            End Get
        End Property

    End Module

End Namespace
#End If
