Imports Splat
Imports RALBETO.Framework.Core
Imports System.Configuration

Public Class AppBootstrapper

#Region "Constructor"

    ''' <summary>
    ''' Offline, without settings, into Splat's global locator: what the updater's MainForm needs.
    ''' </summary>
    Public Sub New()
        Me.New(True, Nothing, Nothing)
    End Sub

    Public Sub New(ByVal isOffline As Boolean, ByVal offlineSettings As ApplicationSettingsBase, ByVal onlineSettings As ApplicationSettingsBase, Optional dependencyResolver As IMutableDependencyResolver = Nothing)
        ' A caller-supplied resolver wins; when none is given, registrations go into Splat's
        ' global mutable locator.
        dependencyResolver = If(dependencyResolver, Locator.CurrentMutable)
        Me.RegisterParts(dependencyResolver, offlineSettings, onlineSettings, isOffline)
    End Sub

    ''' <summary>
    ''' Registers logging singletons in dependency order: the log manager, then a logger taken from
    ''' it, then a logging service that wraps that logger.
    ''' </summary>
    Public Sub RegisterParts(resolver As IMutableDependencyResolver, offlineSettings As ApplicationSettingsBase, onlineSettings As ApplicationSettingsBase, isOffline As Boolean)
        Dim logManager = New NLogLogManager()
        resolver.RegisterConstant(logManager, GetType(ILogManager))
        Dim Logger As IFullLogger = logManager.GetLogger(GetType(NLogLogger))
        resolver.RegisterConstant(Logger, GetType(IFullLogger))
        Dim user = New User("Updater")
        ' The direct cast requires the logger to be an NLogLogger and throws InvalidCastException
        ' otherwise; it stamps each log entry with the "Updater" user.
        CType(Logger, NLogLogger).User = user
        ' The logger and the user are the same instances the earlier lines created and registered.
        resolver.RegisterConstant(New LoggingSvc(Logger, user), GetType(ILoggingSvc))
        Dim logging = Locator.Current.GetService(Of ILoggingSvc)()
    End Sub
#End Region


End Class
