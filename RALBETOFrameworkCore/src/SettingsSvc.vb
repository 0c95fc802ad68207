' Settings access over one of two ApplicationSettingsBase stores, chosen once when the object is
' built. All reads, writes, saves and reloads go to that store.
Imports System.Configuration

Public Class SettingsSvc
    Implements ISettingsSvc

    Dim _settings As ApplicationSettingsBase

    Public Sub New(isOffline As Boolean, offlineSettings As ApplicationSettingsBase, onlineSettings As ApplicationSettingsBase)
        ' The choice is fixed here and the instance never switches stores later.
        _settings = If(isOffline, offlineSettings, onlineSettings)
    End Sub

    Public Event Saved() Implements ISettingsSvc.Saved
    Public Event Reloaded() Implements ISettingsSvc.Reloaded


    Public Sub Save() Implements ISettingsSvc.Save
        ' The event is raised after Save returns, so handlers see the persisted values. An
        ' exception skips the event.
        _settings.Save()
        RaiseEvent Saved()
    End Sub

    Public Sub Reload() Implements ISettingsSvc.Reload
        _settings.Reload()
        RaiseEvent Reloaded()
    End Sub

    ''' <summary>
    ''' Passes the key straight to the underlying store, so an unknown key is handled as that store
    ''' handles it.
    ''' </summary>
    Default Public Property Item(id As String) As Object Implements ISettingsSvc.Item
        Get
            Return _settings(id)
        End Get
        Set(value As Object)
            _settings(id) = value
        End Set
    End Property
End Class
