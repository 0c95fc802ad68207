Namespace My

    ''' <summary>
    ''' The library's settings: the style sheet of its HTML reports.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("body { font-family: Arial, Helvetica, sans-serif; font-size: 10pt; } h1, h2, h3 { color: #1F3864; } table { border-collapse: collapse; width: 100%; } th, td { border: 1px solid #999999; padding: 3px 6px; text-align: left; } th { background-color: #DDDDDD; } img { max-width: 100%; }")>
        Public ReadOnly Property ReportingCss() As String
            Get
                Return CType(Me("ReportingCss"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.RALBETO.Framework.Core.My.MySettings
            Get
                Return Global.RALBETO.Framework.Core.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
