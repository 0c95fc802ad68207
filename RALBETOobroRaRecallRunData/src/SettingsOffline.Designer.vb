Option Strict On
Option Explicit On

<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "14.0.0.0"),  _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
Friend NotInheritable Class SettingsOffline
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    Private Shared defaultInstance As SettingsOffline = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New SettingsOffline()),SettingsOffline)
    
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
    
    Public Shared ReadOnly Property [Default]() As SettingsOffline
        Get
            
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
            Return defaultInstance
        End Get
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute(".json")>  _
    Public Property ValidFileTypes() As String
        Get
            Return CType(Me("ValidFileTypes"),String)
        End Get
        Set
            Me("ValidFileTypes") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
    Public Property Language() As Integer
        Get
            Return CType(Me("Language"),Integer)
        End Get
        Set
            Me("Language") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayVelocity() As Boolean
        Get
            Return CType(Me("DisplayVelocity"),Boolean)
        End Get
        Set
            Me("DisplayVelocity") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayScrewPosition() As Boolean
        Get
            Return CType(Me("DisplayScrewPosition"),Boolean)
        End Get
        Set
            Me("DisplayScrewPosition") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayPressure() As Boolean
        Get
            Return CType(Me("DisplayPressure"),Boolean)
        End Get
        Set
            Me("DisplayPressure") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayFollowingError() As Boolean
        Get
            Return CType(Me("DisplayFollowingError"),Boolean)
        End Get
        Set
            Me("DisplayFollowingError") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayYAxes() As Boolean
        Get
            Return CType(Me("DisplayYAxes"),Boolean)
        End Get
        Set
            Me("DisplayYAxes") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayXAxes() As Boolean
        Get
            Return CType(Me("DisplayXAxes"),Boolean)
        End Get
        Set
            Me("DisplayXAxes") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayShowPlotGrid() As Boolean
        Get
            Return CType(Me("DisplayShowPlotGrid"),Boolean)
        End Get
        Set
            Me("DisplayShowPlotGrid") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayShowTraceStatistics() As Boolean
        Get
            Return CType(Me("DisplayShowTraceStatistics"),Boolean)
        End Get
        Set
            Me("DisplayShowTraceStatistics") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("-10.001")>  _
    Public Property ScalePositionCustomMinimum() As Double
        Get
            Return CType(Me("ScalePositionCustomMinimum"),Double)
        End Get
        Set
            Me("ScalePositionCustomMinimum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("10.001")>  _
    Public Property ScalePositionCustomMaximum() As Double
        Get
            Return CType(Me("ScalePositionCustomMaximum"),Double)
        End Get
        Set
            Me("ScalePositionCustomMaximum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property ScalePositionCustom() As Boolean
        Get
            Return CType(Me("ScalePositionCustom"),Boolean)
        End Get
        Set
            Me("ScalePositionCustom") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayPosition() As Boolean
        Get
            Return CType(Me("DisplayPosition"),Boolean)
        End Get
        Set
            Me("DisplayPosition") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property ScalePositionDefault() As Boolean
        Get
            Return CType(Me("ScalePositionDefault"),Boolean)
        End Get
        Set
            Me("ScalePositionDefault") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("100.001")>  _
    Public Property ScalePressureMaximum() As Double
        Get
            Return CType(Me("ScalePressureMaximum"),Double)
        End Get
        Set
            Me("ScalePressureMaximum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3.001")>  _
    Public Property ScaleFollowingErrorMaximum() As Double
        Get
            Return CType(Me("ScaleFollowingErrorMaximum"),Double)
        End Get
        Set
            Me("ScaleFollowingErrorMaximum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("100.001")>  _
    Public Property ScaleScrewPositionMaximum() As Double
        Get
            Return CType(Me("ScaleScrewPositionMaximum"),Double)
        End Get
        Set
            Me("ScaleScrewPositionMaximum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0.001")>  _
    Public Property ScalePressureMinimum() As Double
        Get
            Return CType(Me("ScalePressureMinimum"),Double)
        End Get
        Set
            Me("ScalePressureMinimum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("-3.001")>  _
    Public Property ScaleFollowingErrorMinimum() As Double
        Get
            Return CType(Me("ScaleFollowingErrorMinimum"),Double)
        End Get
        Set
            Me("ScaleFollowingErrorMinimum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0.001")>  _
    Public Property ScaleScrewPositionMinimum() As Double
        Get
            Return CType(Me("ScaleScrewPositionMinimum"),Double)
        End Get
        Set
            Me("ScaleScrewPositionMinimum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property ScaleVelocityMinimum() As Integer
        Get
            Return CType(Me("ScaleVelocityMinimum"),Integer)
        End Get
        Set
            Me("ScaleVelocityMinimum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
    Public Property ScaleReportFormatNumberOfImagesPerRow() As Integer
        Get
            Return CType(Me("ScaleReportFormatNumberOfImagesPerRow"),Integer)
        End Get
        Set
            Me("ScaleReportFormatNumberOfImagesPerRow") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
    Public Property ScaleReportFormatImageScale() As Integer
        Get
            Return CType(Me("ScaleReportFormatImageScale"),Integer)
        End Get
        Set
            Me("ScaleReportFormatImageScale") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property ScaleTimeMinimum() As Double
        Get
            Return CType(Me("ScaleTimeMinimum"),Double)
        End Get
        Set
            Me("ScaleTimeMinimum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
    Public Property ScaleTimeMaximum() As Double
        Get
            Return CType(Me("ScaleTimeMaximum"),Double)
        End Get
        Set
            Me("ScaleTimeMaximum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property AutoScale() As Boolean
        Get
            Return CType(Me("AutoScale"),Boolean)
        End Get
        Set
            Me("AutoScale") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
    Public Property ScaleVelocityMaximum() As Integer
        Get
            Return CType(Me("ScaleVelocityMaximum"),Integer)
        End Get
        Set
            Me("ScaleVelocityMaximum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("table.basicStyle { font-family: Verdana, Geneva, sans-serif; border: 2px solid #358"& _ 
        "DCA; width: 100%; text-align: center; border-collapse: collapse; } table.basicSty"& _ 
        "le td, table.basicStyle th { border: 2px solid #358DCA; padding: 5px 4px; } table"& _ 
        ".basicStyle tbody td { font-size: 24px; color: #000000; } table.basicStyle thead"& _ 
        " { } table.basicStyle thead th { font-size: 15px; font-weight: bold; text-align:"& _ 
        " left; } img { max-width: 100%; max-height: 100%; } div { margin: 4px; }")>  _
    Public Property ReportCss() As String
        Get
            Return CType(Me("ReportCss"),String)
        End Get
        Set
            Me("ReportCss") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("User\Traces")>  _
    Public Property TracesDirectory() As String
        Get
            Return CType(Me("TracesDirectory"),String)
        End Get
        Set
            Me("TracesDirectory") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property FilterByCycleNumberFrom() As Integer
        Get
            Return CType(Me("FilterByCycleNumberFrom"),Integer)
        End Get
        Set
            Me("FilterByCycleNumberFrom") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property FilterByCycleNumberTo() As Integer
        Get
            Return CType(Me("FilterByCycleNumberTo"),Integer)
        End Get
        Set
            Me("FilterByCycleNumberTo") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FilterByFileName() As String
        Get
            Return CType(Me("FilterByFileName"),String)
        End Get
        Set
            Me("FilterByFileName") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FilterByDateFrom() As String
        Get
            Return CType(Me("FilterByDateFrom"),String)
        End Get
        Set
            Me("FilterByDateFrom") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FilterByDateTo() As String
        Get
            Return CType(Me("FilterByDateTo"),String)
        End Get
        Set
            Me("FilterByDateTo") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property FilterBySelection() As Integer
        Get
            Return CType(Me("FilterBySelection"),Integer)
        End Get
        Set
            Me("FilterBySelection") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property FilterByShowGrid() As Boolean
        Get
            Return CType(Me("FilterByShowGrid"),Boolean)
        End Get
        Set
            Me("FilterByShowGrid") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FileOpenLastDirectory() As String
        Get
            Return CType(Me("FileOpenLastDirectory"),String)
        End Get
        Set
            Me("FileOpenLastDirectory") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("ddd dd-MM-yyyy HH-mm-ss")>  _
    Public Property TraceFileDateFormat() As String
        Get
            Return CType(Me("TraceFileDateFormat"),String)
        End Get
        Set
            Me("TraceFileDateFormat") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property FilterByFilesCreatedTodayOnly() As Boolean
        Get
            Return CType(Me("FilterByFilesCreatedTodayOnly"),Boolean)
        End Get
        Set
            Me("FilterByFilesCreatedTodayOnly") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayCurrent() As Boolean
        Get
            Return CType(Me("DisplayCurrent"),Boolean)
        End Get
        Set
            Me("DisplayCurrent") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DisplayOptionalAi() As Boolean
        Get
            Return CType(Me("DisplayOptionalAi"),Boolean)
        End Get
        Set
            Me("DisplayOptionalAi") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("-10.001")>  _
    Public Property ScaleCurrentMinimum() As Double
        Get
            Return CType(Me("ScaleCurrentMinimum"),Double)
        End Get
        Set
            Me("ScaleCurrentMinimum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("10.001")>  _
    Public Property ScaleCurrentMaximum() As Double
        Get
            Return CType(Me("ScaleCurrentMaximum"),Double)
        End Get
        Set
            Me("ScaleCurrentMaximum") = value
        End Set
    End Property
End Class
