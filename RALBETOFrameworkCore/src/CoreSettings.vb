Imports System.Configuration

''' <summary>
''' One instance per client name. SettingsKey keeps each client's values apart in the same user
''' settings store.
''' </summary>
<SettingsGroupName("Settings")>
Public Class CoreSettings
    Inherits ApplicationSettingsBase
    Private Const _DEFAULT_SETTING_NAME As String = "DefaultSetting"

    Private Shared _lock As New Object()
    Private Shared _clientIntance As Dictionary(Of String, CoreSettings)
    Private _defaultValues As New Dictionary(Of String, Object)

    ''' <summary>
    ''' CoreSettings constructor
    ''' </summary>
    Public Sub New(ByVal name As String)
        Me.SettingsKey = name
    End Sub

    Public Shared Function Client(ByVal name As String) As CoreSettings
        ' A single shared lock covers every client, including all reads and writes of settings.
        SyncLock _lock
            If _clientIntance Is Nothing Then
                _clientIntance = New Dictionary(Of String, CoreSettings)
            End If
            If Not _clientIntance.ContainsKey(name) Then
                ' One instance is created the first time a name is asked for and kept for the life
                ' of the process.
                _clientIntance.Add(name, Synchronized(New CoreSettings(name)))
            End If
            Return _clientIntance(name)
        End SyncLock
    End Function

    Public Shared Function Client(ByVal instance As ICoreSettings) As CoreSettings
        SyncLock _lock
            If instance Is Nothing Then
                Throw New Exception("Could not cast instance as ICoreSettings!")
            End If
            If String.IsNullOrEmpty(instance.ClientId) Then
                Throw New Exception("CoreSettings.Client not set!")
            End If
            ' SyncLock is reentrant on the same thread, so taking _lock again inside this call
            ' does not block.
            Return Client(instance.ClientId)
        End SyncLock
    End Function

    ''' <summary>
    ''' Validate setting and if not available, create
    ''' </summary>
    Private Sub _ValidateSetting(ByVal settingName As String)
        ' Callers hold _lock. A name not declared as a property is added at runtime.
        If Not Properties(settingName) Is Nothing Then
            Return
        End If
        'Clone DEFAULT setting
        Dim defaultSetting As SettingsProperty = Properties(_DEFAULT_SETTING_NAME)
        ' A new setting is a clone of DefaultSetting, so it is user scoped, String typed and uses
        ' the same provider. Without DefaultSetting below, this clone fails.
        ' Mono's settings base reloads every stored value when a setting has none yet, which drops
        ' the values set and not yet saved: the others are loaded first, the new one loads its own
        ' (in place of the one Mono loads for a stored name it does not know, which it never saves).
        Dim loaded As Object = Me(_DEFAULT_SETTING_NAME)
        Properties.Add(New SettingsProperty(defaultSetting) With {
                      .Name = settingName
                      })
        PropertyValues.Remove(settingName)
        PropertyValues.Add(defaultSetting.Provider.GetPropertyValues(Context, New SettingsPropertyCollection() From {Properties(settingName)})(settingName))
    End Sub

    Public Sub [Set](ByVal settingName As String, ByVal value As Object)
        SyncLock _lock
            ' Registers the name first, because the indexer throws for an unknown setting.
            _ValidateSetting( settingName )
            Me(settingName) = value
        End SyncLock
    End Sub

    Public Sub SetDefault(ByVal settingName As String, ByVal defaultValue As Object)
        SyncLock _lock
            _ValidateSetting( settingName )
            ' Defaults are kept in memory only and are never saved. They apply only while the
            ' stored value is Nothing.
            _defaultValues(settingName) = defaultValue
        End SyncLock
    End Sub

    Public Overrides Sub Save()
        SyncLock _lock
            KeepDefaults(Me)
            MyBase.Save()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Mono's settings provider saves a setting still at its default as an empty value, which then
    ''' comes back instead of the default: each setting is set to its value before a save.
    ''' </summary>
    Public Shared Sub KeepDefaults(ByVal settings As ApplicationSettingsBase)
        For Each setting As SettingsProperty In settings.Properties
            settings(setting.Name) = settings(setting.Name)
        Next
    End Sub

    ''' <summary>
    ''' Reset and Reload hide the base members, so the lock applies only when they are called
    ''' through a CoreSettings reference.
    ''' </summary>
    Public Overloads Sub Reset()
        SyncLock _lock
            MyBase.Reset()
        End SyncLock
    End Sub

    Public Overloads Sub Reload()
        SyncLock _lock
            MyBase.Reload()
        End SyncLock
    End Sub

    Public Function [Get](ByVal settingName As String) As Object
        ' Passes the registered default. The overload below checks it again, so the result is the
        ' same.
        SyncLock _lock
            Return [Get](settingName, _GetDefault(settingName))
        End SyncLock
    End Function

    Private Function _GetDefault(ByVal settingName As String) As Object
        If Not _defaultValues.ContainsKey(settingName) Then
            Return Nothing
        End If
        Return _defaultValues(settingName)
    End Function

    Public Function [Get](ByVal settingName As String, ByVal defaultValue As Object) As Object
        SyncLock _lock
            _ValidateSetting(settingName)
            ' Order of precedence: the stored value, then the caller's default, then the
            ' registered default, then Nothing. A stored empty string counts as set.
            If Not defaultValue Is Nothing AndAlso Me(settingName) Is Nothing Then
                Return defaultValue
            End If
            Dim value As Object = _GetDefault(settingName)
            If Not value Is Nothing AndAlso Me(settingName) Is Nothing Then
                Return value
            End If
            Return Me(settingName)
        End SyncLock
    End Function

#Region "DEFAULT_SETTING"
    ''' <summary>
    ''' Template for every setting added at runtime; see _ValidateSetting.
    ''' </summary>
    <UserScopedSettingAttribute()>
    Public Property DefaultSetting() As String
        Get
            Return CType(Me(_DEFAULT_SETTING_NAME), String)
        End Get
        Set(ByVal value As String)
            Me(_DEFAULT_SETTING_NAME) = value
        End Set
    End Property
#End Region

End Class
