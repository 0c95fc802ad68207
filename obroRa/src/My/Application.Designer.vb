Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The application framework start: the services are registered (AppBootstrapper) before the
    ''' splash screen, the startup form, is created.
    ''' </summary>
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Dim bootstrapper As New Global.obroRa.AppBootstrapper(Global.System.Windows.Forms.Application.StartupPath)
            Me.MainForm = New Global.obroRa.frmSplashScreen()
        End Sub
    End Class
End Namespace
