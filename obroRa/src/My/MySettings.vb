Namespace My

    Partial Public NotInheritable Class MySettings

        ''' <summary>
        ''' Runs first, so whatever it sets on this instance gets saved too.
        ''' </summary>
        Public Overrides Sub Save()
            RALBETO.Framework.Core.CoreSettings.KeepDefaults(Me)
            MyBase.Save()
        End Sub
    End Class
End Namespace
