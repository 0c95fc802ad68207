''' <summary>
''' Shared string constants for the updater: package, script, checksum and log file names, plus the
''' directory names and relative paths used when building and applying an update package.
''' </summary>
Public Class UpdaterGlobal

    Public Const PackageName As String = "ralbeto.package.tar"
    ''' <summary>
    ''' An absolute path with forward slashes and a trailing slash, so names can be appended
    ''' directly.
    ''' </summary>
    Public Const ControllerFtpPath As String = "/var/ftp/"
    Public Const PackageRootDirectory As String = "Update"
    ''' <summary>
    ''' A relative path with backslashes, unlike ControllerFtpPath.
    ''' </summary>
    Public Const PLC5Path As String = "usrflash\Project\PMAC Script Language\PLC Programs\PLC_4_INITIALIZE_SYSTEM.plc"
    Public Const UpdateScriptName As String = "ralbeto-updater.sh"
    Public Const BuildDirectory As String = "Build"
    Public Const PublishedDirectory As String = "Published"
    Public Const SourceDirectory As String = "Source"
    Public Const FirmwareDirectory As String = "_Firmware"
    Public Const ConfigurationsDirectory As String = "_Configurations"
    Public Const PackageMd5FileName As String = "payload.md5"
    Public Const obroRaEmbeddedPackageNamePrefix As String = "obroRaEmbedded"
    Public Const PackageNameResourceFormatted As String = "ralbeto_package"
    Public Const UpdaterProjectDir = "_FlowControls\RALBETO.Updater\RALBETO.Updater"
    Public Const LogFileName As String = "ralbeto.updater.log"
End Class
