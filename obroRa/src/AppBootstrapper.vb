' Registers the application's shared services with a Splat resolver at construction time and
' exposes the update manager through IFirmwareManager. Logging is registered first so later steps
' can write to the log. After it come settings, USB detection, recipes, environment, lazily built
' actuator definitions, an optional WiFi component, error logging and an update manager built from
' an embedded package resource. The Updater and FirmwareVersion properties look the update manager
' up in Locator.Current rather than in the resolver passed to the constructor.
Imports Splat
Imports RALBETO.Framework
Imports RALBETO.Framework.Core
Imports System.Configuration
Imports System.Resources
Imports RALBETO.Updater

''' <summary>
''' Setup Splat dependencies
''' </summary>
Public Class AppBootstrapper
    Implements IEnableLogger
    Implements Core.IFirmwareManager
    Private _startupDirectory As String

    ''' <summary>
    ''' Setup the services
    ''' </summary>
    ''' <param name="dependencyResolver"></param>
    Public Sub New(ByVal isOffline As Boolean, ByVal offlineSettings As ApplicationSettingsBase, ByVal onlineSettings As ApplicationSettingsBase, Optional dependencyResolver As IMutableDependencyResolver = Nothing)

        ' Passes no startup directory, so the update manager location falls back to sUserPath.
        Me.New(isOffline, offlineSettings, onlineSettings, dependencyResolver, Nothing)

    End Sub

    Private Sub New(ByVal isOffline As Boolean, ByVal offlineSettings As ApplicationSettingsBase, ByVal onlineSettings As ApplicationSettingsBase, dependencyResolver As IMutableDependencyResolver, ByVal startupDirectory As String)

        _startupDirectory = startupDirectory
        ' With no resolver given, services go into Splat's global mutable locator.
        If dependencyResolver Is Nothing Then dependencyResolver = Locator.CurrentMutable
        _RegisterParts(dependencyResolver, offlineSettings, onlineSettings, isOffline)

    End Sub

    ''' <summary>
    ''' Setup the services
    ''' </summary>
    ''' <param name="startupDirectory">Optional directory used for update exe. If unknown, nothing is specified</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal startupDirectory As String)

        ' Offline mode using My.Settings, with no online settings and the default global resolver.
        Me.New(True, My.Settings, Nothing, Nothing, startupDirectory)

    End Sub


    Private Sub _RegisterParts(resolver As IMutableDependencyResolver, offlineSettings As ApplicationSettingsBase, onlineSettings As ApplicationSettingsBase, isOffline As Boolean)

        ' Create a central log manager that will spit out our NLogger
        Dim logManager As New NLogLogManager()
        resolver.RegisterConstant(Of ILogManager)(logManager)

        ' Now the User property can just be the current user
        Dim localLogger As IFullLogger = logManager.GetLogger(Of NLogLogger)()
        resolver.RegisterConstant(localLogger)
        Dim eventUser As New User(gActiveUserName)
        ' The logger and the logging service share one User built from gActiveUserName.
        DirectCast(localLogger, NLogLogger).User = eventUser
        Dim eventLogger As ILoggingSvc = New LoggingSvc(localLogger, eventUser)
        resolver.RegisterConstant(Of ILoggingSvc)(eventLogger)

        Me.Log.Info(String.Format("===== Starting {0} v{1} =====",
                                  System.Reflection.Assembly.GetEntryAssembly.GetName,
                                  System.Reflection.Assembly.GetEntryAssembly.GetName.Version))

        resolver.RegisterConstant(Of ISettingsSvc)(New SettingsSvc(isOffline, offlineSettings, onlineSettings))

        Dim stick As New UsbDetect()
        resolver.RegisterConstant(stick)

        Dim recipeSvc As New RecipeSvc()
        resolver.RegisterConstant(Of IRecipeSvc2)(recipeSvc)
        ' One RecipeSvc instance is registered under both interfaces, so both resolve to the same
        ' object.
        resolver.RegisterConstant(Of IRecipeFileSchema)(recipeSvc)

        ' Environment info
        Dim env As IAppEnv = New AppEnv()
        resolver.RegisterConstant(Of IAppEnv)(env)

        ' Standard actuator definitions
        resolver.RegisterLazySingleton(Of IStandardActuatorDefinitionsSvc)(Function() New StandardActuatorDefinitionsSvc(IO.Path.Combine(sSystem, "StandardActuatorDefinitions")))

        ' load wifi only if it's able
        Dim wifi As IwiFi = Nothing
        Try
            ' Loaded by reflection from the Win10 subfolder. A load failure is logged and leaves
            ' wifi Nothing, and TryCast also gives Nothing if the type does not implement IwiFi;
            ' in either case nothing is registered.
            wifi = TryCast(System.Reflection.Assembly.LoadFrom(IO.Path.Combine(Globals.sAppStartupPath, "Win10", "RALBETO.Framework.WiFi.dll")).CreateInstance("RALBETO.Framework.WiFi.WiFi"), IwiFi)
        Catch ex As Exception
            Me.Log.Error(String.Format("WiFi error! {0}", ex.Message))
        End Try

        If wifi IsNot Nothing Then
            resolver.RegisterConstant(wifi)
        End If

        ' These services were created above, so the paths are set and the USB
        ' check runs during startup.
        env.ReportsPath = Globals.sSystemActiveReports
        env.TracesPath = Globals.sTracePath

        stick.CheckUsb()

        Dim errLogSvc = New ErrorLoggingSvc()
        resolver.RegisterConstant(errLogSvc)

        ' updater service
        Dim rm As New ResourceManager("obroRa.Resources", GetType(AppBootstrapper).Assembly)
        ' The embedded ralbeto_package bytes are handed to the UpdateManager; DirectCast throws if
        ' the resource is present but not a byte array.
        Dim ralbetoPackageArray() = DirectCast(rm.GetObject("ralbeto_package"), Byte())

        Dim location = If(String.IsNullOrEmpty(_startupDirectory), sUserPath, _startupDirectory)
        Dim updateMgr As New UpdateManager(ralbetoPackageArray, eventLogger, location)
        resolver.RegisterConstant(Of Core.IUpdateManager)(updateMgr)

        Dim svc As Core.IUpdateManager = updateMgr
        ' Set after registration on the same instance the resolver holds, so later lookups see
        ' this log directory.
        svc.LogDirectory = sLogPath

        Dim version = svc.PackageVersionString

    End Sub

    Public ReadOnly Property Updater As Core.IUpdateManager Implements Core.IFirmwareManager.Updater
        Get
            Return Splat.Locator.Current.GetService(Of Core.IUpdateManager)()
        End Get
    End Property

    Public ReadOnly Property FirmwareVersion As String Implements Core.IFirmwareManager.FirmwareVersion
        Get
            Dim svc As Core.IUpdateManager = Splat.Locator.Current.GetService(Of Core.IUpdateManager)()
            ' Throws NullReferenceException if no update manager is registered in Locator.Current.
            Return svc.PackageVersionString
        End Get
    End Property
End Class
