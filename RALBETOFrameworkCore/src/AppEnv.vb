''' <summary>
''' The folders reports and traces go to. They start under the program folder and are set by
''' the host program.
''' </summary>
Public Class AppEnv
    Implements IAppEnv

    Public Property ReportsPath As String = IO.Path.Combine(Application.StartupPath, "User", "Reports") Implements IAppEnv.ReportsPath
    Public Property TracesPath As String = IO.Path.Combine(Application.StartupPath, "User", "Traces") Implements IAppEnv.TracesPath
End Class
