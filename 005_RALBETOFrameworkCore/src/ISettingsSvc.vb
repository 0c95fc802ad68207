''' <summary>
''' Save and Reload each have a matching event, Saved and Reloaded.
''' </summary>
Public Interface ISettingsSvc
    Sub Save()
    Sub Reload()
    Event Saved()
    Event Reloaded()
End Interface
