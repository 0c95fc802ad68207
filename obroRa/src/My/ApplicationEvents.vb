Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The controller's polling, the trace file worker and the device server (in simulator mode
        ''' the simulated controller) run on foreground threads. An exit that does not go through the
        ''' splash screen's shutdown (Application.Exit when the updater takes over) stops them here,
        ''' as that shutdown does, so the process ends.
        ''' </summary>
        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            If Not ConnectionMgr.HasInstance Then Return
            ConnectionMgr.Current.PMAC.AbortThreads()
            ConnectionMgr.Current.Disconnect()
        End Sub
    End Class
End Namespace
