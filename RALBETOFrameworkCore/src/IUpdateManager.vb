' Contract for remote update tooling. A caller connects to a host with credentials, selects a
' package and runs it with script arguments, then follows the StateChanged and Finished events. It
' can also build a package from a project plus resource file path pairs, with Create returning a
' Boolean and CompilationErrors listing errors. Further members cover snapshots, pinging a host,
' listing modes and packages, a log directory and a status value.
Option Explicit On

Public Interface IUpdateManager

    Sub Connect(ByVal host As String, ByVal port As Integer, ByVal username As String, ByVal password As String)
    Sub Run(ByVal scriptArgs As String)

    ReadOnly Property Connected As Boolean
    ReadOnly Property PackageVersion As Integer
    ReadOnly Property PackageVersionString As String

    Event StateChanged As UpdaterEventHandler
    Event Finished As UpdaterEventHandler

    Function Create(ByVal updaterProjectPath As String, ByVal resourceFilesPaths As IEnumerable(Of Tuple(Of String, String)), outputFilePath As String) As Boolean
    ReadOnly Property CompilationErrors As IEnumerable(Of String)
    Sub Snapshot(ByVal name As String)

    Function GetMode(ByVal mode As String) As IEnumerable(Of String)
    Function GetPackages() As IEnumerable(Of String)

    Property SelectedPackage As String
    Function Ping(host As String) As Boolean

    Property LogDirectory As String
    Property SuppressControllerMessages As Boolean

    Property Status As Integer
End Interface
