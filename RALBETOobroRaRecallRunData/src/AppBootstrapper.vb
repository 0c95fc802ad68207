Imports RALBETO.Framework.Core
Imports Splat

Public Class AppBootstrapper
    ''' <summary>
    ''' isOffline and both settings objects are only passed through to SettingsSvc.
    ''' </summary>
    Public Sub New(isOffline As Boolean, offlineSettings As Configuration.ApplicationSettingsBase, onlineSettings As Configuration.ApplicationSettingsBase, Optional dependencyResolver As IMutableDependencyResolver = Nothing)
        'Use the current resolver if one was not provided
        dependencyResolver = If(dependencyResolver, Locator.CurrentMutable)

        'Proceed to register the appropriate parts
        RegisterParts(dependencyResolver, offlineSettings, onlineSettings, isOffline)
    End Sub

    Public Sub RegisterParts(resolver As IMutableDependencyResolver, offlineSettings As Configuration.ApplicationSettingsBase, onlineSettings As Configuration.ApplicationSettingsBase, isOffline As Boolean)
        ' The settings service is created here, once, and every resolve returns that same
        ' instance. UsbDetect and AppEnv are created only on their first resolve and then reused.
        resolver.RegisterConstant(New SettingsSvc(isOffline, offlineSettings, onlineSettings), GetType(ISettingsSvc))

        resolver.RegisterLazySingleton(Function() New UsbDetect, GetType(UsbDetect))
        resolver.RegisterLazySingleton(Function() New AppEnv, GetType(IAppEnv))
    
        'You can create your own singleton logic or allow Splat to auto-create singletons upon the first resolution
        Dim env = Locator.Current.GetService(Of IAppEnv)

    End Sub
End Class
