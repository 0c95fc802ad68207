Imports System.Configuration
Imports RALBETO.Framework.Core
Imports Xunit

Public Class SettingsTests

    ''' <summary>
    ''' A single user-scoped integer setting named Language, defaulting to 4, which SettingsSvc
    ''' reads and writes through its indexer.
    ''' </summary>
    Private Class TestSettings
        Inherits ApplicationSettingsBase

        <UserScopedSetting, DefaultSettingValue("4")>
        Public Property Language As Integer
            Get
                Return CInt(Me("Language"))
            End Get
            Set(value As Integer)
                Me("Language") = value
            End Set
        End Property
    End Class

    Private Class SettingsClient
        Implements ICoreSettings

        ''' <summary>
        ''' A new id per instance keeps each test's keys apart from keys stored by earlier runs.
        ''' </summary>
        Public ReadOnly Property ClientId As String = "Tests" & Guid.NewGuid().ToString("N") Implements ICoreSettings.ClientId
    End Class

    <Fact>
    Public Sub IndexerValueSurvivesSaveAndReloadDropsUnsavedChanges()
        Dim svc As ISettingsSvc = New SettingsSvc(True, New TestSettings(), Nothing)
        Dim events As New List(Of String)
        AddHandler svc.Saved, Sub() events.Add("Saved")
        AddHandler svc.Reloaded, Sub() events.Add("Reloaded")

        svc("Language") = 7
        svc.Save()
        svc("Language") = 9
        ' Reload discards the unsaved 9 and brings back the saved 7, and the two events arrive in
        ' call order.
        svc.Reload()

        Assert.Equal(7, CInt(svc("Language")))
        Assert.Equal({"Saved", "Reloaded"}, events)
        ' Puts the default back and saves it, since saved user settings outlast the test run.
        svc("Language") = 4
        svc.Save()
    End Sub

    <Fact>
    Public Sub CoreSettingsUseTheStoredValueThenTheCallersDefaultThenTheRegisteredDefault()
        Dim client As New SettingsClient()
        ' SettingsGet takes the stored value first, then the caller's default, then the registered
        ' default.
        client.SettingsSetDefault("Path", "registered")
        Assert.Equal("registered", client.SettingsGet("Path"))
        Assert.Equal("given", client.SettingsGet("Path", "given"))
        client.SettingsSet("Path", "stored")
        Assert.Equal("stored", client.SettingsGet("Path", "given"))
    End Sub

    <Fact>
    Public Sub TwoNewSettingsSetOneAfterTheOtherBothKeepTheirValues()
        Dim client As New SettingsClient()
        ' Both keys are new and are set one after the other before a single save; the second must
        ' not drop the first.
        client.SettingsSet(client.ClientId & "Reports", "Reports")
        client.SettingsSet(client.ClientId & "Traces", "Traces")
        client.SettingsSave()
        Assert.Equal("Reports", client.SettingsGet(client.ClientId & "Reports"))
        Assert.Equal("Traces", client.SettingsGet(client.ClientId & "Traces"))
    End Sub
End Class
