Imports System
Imports System.Configuration
Namespace Propeties
    Partial Friend NotInheritable Class DuplexDistributedSystemSettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

    End Class
End Namespace
