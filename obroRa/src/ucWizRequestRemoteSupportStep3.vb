''' <summary>
''' Last page of the Wi-Fi path: the network is connected for the remote session, which is ended
''' from the system settings (End remote session).
''' </summary>
Public Class ucWizRequestRemoteSupportStep3
    Inherits ucWizRequestRemoteSupportStep2a

    Protected Overrides Function Message() As String
        Return $"{LanguageI18N.I18N_ConnectionSucceeded}: {Globals.gSelectedWiFiNetwork}"
    End Function
End Class
