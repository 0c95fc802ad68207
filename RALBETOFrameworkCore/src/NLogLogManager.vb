''' <summary>
''' Returns Splat's registered IFullLogger when one exists, otherwise a new NLogLogger named by the
''' requesting type's full name.
''' </summary>
Public Class NLogLogManager
    Implements Splat.ILogManager

    Public Function GetLogger(type As Type) As Splat.IFullLogger Implements Splat.ILogManager.GetLogger
        Dim l As Splat.IFullLogger = Splat.Locator.Current.GetService(Of Splat.IFullLogger)

        If (l Is Nothing) Then
            l = New NLogLogger(NLog.LogManager.GetLogger(type.FullName))
        End If

        Return l
    End Function
End Class
