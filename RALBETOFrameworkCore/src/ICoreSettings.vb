''' <summary>
''' A class that keeps its settings in CoreSettings under its own ClientId (see
''' CoreSettingsExtensions).
''' </summary>
Public Interface ICoreSettings
    ReadOnly Property ClientId As String
End Interface
