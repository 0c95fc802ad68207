''' <summary>
''' Keyed settings store with Save and Reload operations and Saved and Reloaded events.
''' </summary>
Public Interface ISettingsSvc
    Default Property Item(id As String) As Object
    Sub Save()
    Sub Reload()
    Event Saved()
    Event Reloaded()
End Interface
