Option Strict On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "14.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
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
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bPltActualPosition() As Boolean
            Get
                Return CType(Me("bPltActualPosition"),Boolean)
            End Get
            Set
                Me("bPltActualPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property bPltFollowingError() As Boolean
            Get
                Return CType(Me("bPltFollowingError"),Boolean)
            End Get
            Set
                Me("bPltFollowingError") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property bPltSP() As Boolean
            Get
                Return CType(Me("bPltSP"),Boolean)
            End Get
            Set
                Me("bPltSP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bDisplayYAxes() As Boolean
            Get
                Return CType(Me("bDisplayYAxes"),Boolean)
            End Get
            Set
                Me("bDisplayYAxes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bDisplayXAxis() As Boolean
            Get
                Return CType(Me("bDisplayXAxis"),Boolean)
            End Get
            Set
                Me("bDisplayXAxis") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bSaveTraces() As Boolean
            Get
                Return CType(Me("bSaveTraces"),Boolean)
            End Get
            Set
                Me("bSaveTraces") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property ConnectionSelectionMode() As Integer
            Get
                Return CType(Me("ConnectionSelectionMode"),Integer)
            End Get
            Set
                Me("ConnectionSelectionMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property NumberOfPlotsPerRow() As Integer
            Get
                Return CType(Me("NumberOfPlotsPerRow"),Integer)
            End Get
            Set
                Me("NumberOfPlotsPerRow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property sngDetailPosMax() As Single
            Get
                Return CType(Me("sngDetailPosMax"),Single)
            End Get
            Set
                Me("sngDetailPosMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-3")>  _
        Public Property sngDetailFeMin() As Single
            Get
                Return CType(Me("sngDetailFeMin"),Single)
            End Get
            Set
                Me("sngDetailFeMin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property sngDetailFeMax() As Single
            Get
                Return CType(Me("sngDetailFeMax"),Single)
            End Get
            Set
                Me("sngDetailFeMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bUseDetailDefault() As Boolean
            Get
                Return CType(Me("bUseDetailDefault"),Boolean)
            End Get
            Set
                Me("bUseDetailDefault") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property sngDetailSpMin() As Single
            Get
                Return CType(Me("sngDetailSpMin"),Single)
            End Get
            Set
                Me("sngDetailSpMin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property sngDetailSpMax() As Single
            Get
                Return CType(Me("sngDetailSpMax"),Single)
            End Get
            Set
                Me("sngDetailSpMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property sngDetailForceMin() As Single
            Get
                Return CType(Me("sngDetailForceMin"),Single)
            End Get
            Set
                Me("sngDetailForceMin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property sngDetailForceMax() As Single
            Get
                Return CType(Me("sngDetailForceMax"),Single)
            End Get
            Set
                Me("sngDetailForceMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 "& _ 
            "1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1 1")>  _
        Public Property sSelectedMotors() As String
            Get
                Return CType(Me("sSelectedMotors"),String)
            End Get
            Set
                Me("sSelectedMotors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10000")>  _
        Public Property iMaxArchiveFiles() As Integer
            Get
                Return CType(Me("iMaxArchiveFiles"),Integer)
            End Get
            Set
                Me("iMaxArchiveFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PressureUnits() As Integer
            Get
                Return CType(Me("PressureUnits"),Integer)
            End Get
            Set
                Me("PressureUnits") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property sngLoginType() As Integer
            Get
                Return CType(Me("sngLoginType"),Integer)
            End Get
            Set
                Me("sngLoginType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property sngStartupGroup() As Integer
            Get
                Return CType(Me("sngStartupGroup"),Integer)
            End Get
            Set
                Me("sngStartupGroup") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property DefaultStartupScreen() As Integer
            Get
                Return CType(Me("DefaultStartupScreen"),Integer)
            End Get
            Set
                Me("DefaultStartupScreen") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PasswordRequired() As Boolean
            Get
                Return CType(Me("PasswordRequired"),Boolean)
            End Get
            Set
                Me("PasswordRequired") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public Property PackTime() As Single
            Get
                Return CType(Me("PackTime"),Single)
            End Get
            Set
                Me("PackTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property Stage1InjectionTime() As Single
            Get
                Return CType(Me("Stage1InjectionTime"),Single)
            End Get
            Set
                Me("Stage1InjectionTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Stage2InjectionSpeed() As Single
            Get
                Return CType(Me("Stage2InjectionSpeed"),Single)
            End Get
            Set
                Me("Stage2InjectionSpeed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Stage2InjectionTime() As Single
            Get
                Return CType(Me("Stage2InjectionTime"),Single)
            End Get
            Set
                Me("Stage2InjectionTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property ShotSize() As Single
            Get
                Return CType(Me("ShotSize"),Single)
            End Get
            Set
                Me("ShotSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.05")>  _
        Public Property GatherRate() As Single
            Get
                Return CType(Me("GatherRate"),Single)
            End Get
            Set
                Me("GatherRate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("123")>  _
        Public Property ProductionPwd() As String
            Get
                Return CType(Me("ProductionPwd"),String)
            End Get
            Set
                Me("ProductionPwd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("987")>  _
        Public Property SetupPwd() As String
            Get
                Return CType(Me("SetupPwd"),String)
            End Get
            Set
                Me("SetupPwd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("159357")>  _
        Public Property MasterPwd() As String
            Get
                Return CType(Me("MasterPwd"),String)
            End Get
            Set
                Me("MasterPwd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SimulatorRecipe() As String
            Get
                Return CType(Me("SimulatorRecipe"),String)
            End Get
            Set
                Me("SimulatorRecipe") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowLiveNozzlePosition() As Boolean
            Get
                Return CType(Me("ShowLiveNozzlePosition"),Boolean)
            End Get
            Set
                Me("ShowLiveNozzlePosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property NumberOfCyclePlots() As Integer
            Get
                Return CType(Me("NumberOfCyclePlots"),Integer)
            End Get
            Set
                Me("NumberOfCyclePlots") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property bPlotAIRealHasX() As Boolean
            Get
                Return CType(Me("bPlotAIRealHasX"),Boolean)
            End Get
            Set
                Me("bPlotAIRealHasX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DisplayPlotCommonCursor() As Boolean
            Get
                Return CType(Me("DisplayPlotCommonCursor"),Boolean)
            End Get
            Set
                Me("DisplayPlotCommonCursor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HideAiPlot() As ULong
            Get
                Return CType(Me("HideAiPlot"),ULong)
            End Get
            Set
                Me("HideAiPlot") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("172.16.61.141")>  _
        Public Property IPAddress() As String
            Get
                Return CType(Me("IPAddress"),String)
            End Get
            Set
                Me("IPAddress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property bPltPressure() As Boolean
            Get
                Return CType(Me("bPltPressure"),Boolean)
            End Get
            Set
                Me("bPltPressure") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute(".jpg, .jpeg, .bmp, .tiff, .tif, .png, .gif, .wmf")>  _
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
         Global.System.Configuration.DefaultSettingValueAttribute("32")>  _
        Public Property RecipeNameMaxLength() As Integer
            Get
                Return CType(Me("RecipeNameMaxLength"),Integer)
            End Get
            Set
                Me("RecipeNameMaxLength") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property FileIoRetryCount() As Integer
            Get
                Return CType(Me("FileIoRetryCount"),Integer)
            End Get
            Set
                Me("FileIoRetryCount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
        Public Property FileIoRetryInterval() As Integer
            Get
                Return CType(Me("FileIoRetryInterval"),Integer)
            End Get
            Set
                Me("FileIoRetryInterval") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("switchToWin.bat")>  _
        Public Property ExitToWinBatch() As String
            Get
                Return CType(Me("ExitToWinBatch"),String)
            End Get
            Set
                Me("ExitToWinBatch") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DisplayPlotGrid() As Boolean
            Get
                Return CType(Me("DisplayPlotGrid"),Boolean)
            End Get
            Set
                Me("DisplayPlotGrid") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ErrorsToDisplayMaximum() As Integer
            Get
                Return CType(Me("ErrorsToDisplayMaximum"),Integer)
            End Get
            Set
                Me("ErrorsToDisplayMaximum") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7")>  _
        Public Property ErrorsToDisplayFromPast() As Integer
            Get
                Return CType(Me("ErrorsToDisplayFromPast"),Integer)
            End Get
            Set
                Me("ErrorsToDisplayFromPast") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MaximumOfErrorsToDisplay() As Boolean
            Get
                Return CType(Me("MaximumOfErrorsToDisplay"),Boolean)
            End Get
            Set
                Me("MaximumOfErrorsToDisplay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FromPastErrorsToDisplay() As Boolean
            Get
                Return CType(Me("FromPastErrorsToDisplay"),Boolean)
            End Get
            Set
                Me("FromPastErrorsToDisplay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("body { font-family: Verdana, Geneva, sans-serif; } h1 { color: #358DCA; font-siz"& _ 
            "e: 24px; font-weight: bold; margin: 8px;} caption {background-color: #358DCA; col"& _ 
            "or: white; padding: 8px; font-size: 16px; font-weight: bold;} .subHeading { text"& _ 
            "-align: center; color: white; background-color: #358DCA; padding: 8px; font-size"& _ 
            ": 16px; font-weight: bold; } .centeredCell{ text-align: center; }  table.ralbetoTable"& _ 
            " { font-family: Verdana, Geneva, sans-serif; border: 1px solid #000000; width: 10"& _ 
            "0%; text-align: center; border-collapse: collapse; } table.ralbetoTable td, table.ralbeto"& _ 
            "Table th { border: 1px solid #000000; padding: 5px 4px; } table.ralbetoTable tbody t"& _ 
            "d { font-size: 14px; } table.ralbetoTable thead { background: #CFCFCF; background: -"& _ 
            "moz-linear-gradient(top, #dbdbdb 0%, #d3d3d3 66%, #CFCFCF 100%); background: -we"& _ 
            "bkit-linear-gradient(top, #dbdbdb 0%, #d3d3d3 66%, #CFCFCF 100%); background: li"& _ 
            "near-gradient(to bottom, #dbdbdb 0%, #d3d3d3 66%, #CFCFCF 100%); border-bottom: "& _ 
            "3px solid #000000; } table.ralbetoTable thead th { font-size: 16px; font-weight: bol"& _ 
            "d; color: #000000; text-align: center; } table.ralbetoTable tfoot { font-size: 14px; "& _ 
            "font-weight: bold; color: #000000; border-top: 3px solid #000000; } table.ralbetoTab"& _ 
            "le tfoot td { font-size: 14px; }")>  _
        Public Property ReportingCss() As String
            Get
                Return CType(Me("ReportingCss"),String)
            End Get
            Set
                Me("ReportingCss") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DisplayMeltPressure() As Boolean
            Get
                Return CType(Me("DisplayMeltPressure"),Boolean)
            End Get
            Set
                Me("DisplayMeltPressure") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property bPltActualVelocity() As Boolean
            Get
                Return CType(Me("bPltActualVelocity"),Boolean)
            End Get
            Set
                Me("bPltActualVelocity") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property iMaxActiveFiles() As Integer
            Get
                Return CType(Me("iMaxActiveFiles"),Integer)
            End Get
            Set
                Me("iMaxActiveFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-20")>  _
        Public Property sngDetailPosMin() As Single
            Get
                Return CType(Me("sngDetailPosMin"),Single)
            End Get
            Set
                Me("sngDetailPosMin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("75")>  _
        Public Property sngDetailVelMax() As Single
            Get
                Return CType(Me("sngDetailVelMax"),Single)
            End Get
            Set
                Me("sngDetailVelMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property sngPlotAIRealMinRange() As Integer
            Get
                Return CType(Me("sngPlotAIRealMinRange"),Integer)
            End Get
            Set
                Me("sngPlotAIRealMinRange") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30000")>  _
        Public Property sngPlotAIRealMaxRange() As Integer
            Get
                Return CType(Me("sngPlotAIRealMaxRange"),Integer)
            End Get
            Set
                Me("sngPlotAIRealMaxRange") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bPlotAIRealHasOffSet() As Boolean
            Get
                Return CType(Me("bPlotAIRealHasOffSet"),Boolean)
            End Get
            Set
                Me("bPlotAIRealHasOffSet") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bPlotAIRealHasY() As Boolean
            Get
                Return CType(Me("bPlotAIRealHasY"),Boolean)
            End Get
            Set
                Me("bPlotAIRealHasY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property iMaxTracesToView() As Integer
            Get
                Return CType(Me("iMaxTracesToView"),Integer)
            End Get
            Set
                Me("iMaxTracesToView") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property Stage1InjectionSpeed() As Single
            Get
                Return CType(Me("Stage1InjectionSpeed"),Single)
            End Get
            Set
                Me("Stage1InjectionSpeed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bPlotAIRealHasInj() As Boolean
            Get
                Return CType(Me("bPlotAIRealHasInj"),Boolean)
            End Get
            Set
                Me("bPlotAIRealHasInj") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property AiPlottingTimeScaleRange() As Double
            Get
                Return CType(Me("AiPlottingTimeScaleRange"),Double)
            End Get
            Set
                Me("AiPlottingTimeScaleRange") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowAllPlots() As Boolean
            Get
                Return CType(Me("ShowAllPlots"),Boolean)
            End Get
            Set
                Me("ShowAllPlots") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property ZoomHeight() As Double
            Get
                Return CType(Me("ZoomHeight"),Double)
            End Get
            Set
                Me("ZoomHeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ProductionAdjustProcess() As Boolean
            Get
                Return CType(Me("ProductionAdjustProcess"),Boolean)
            End Get
            Set
                Me("ProductionAdjustProcess") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("200")>  _
        Public Property ErrorsToSave() As Integer
            Get
                Return CType(Me("ErrorsToSave"),Integer)
            End Get
            Set
                Me("ErrorsToSave") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TemperatureUnits() As Integer
            Get
                Return CType(Me("TemperatureUnits"),Integer)
            End Get
            Set
                Me("TemperatureUnits") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property bPltCurrent() As Boolean
            Get
                Return CType(Me("bPltCurrent"),Boolean)
            End Get
            Set
                Me("bPltCurrent") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property sngDetailCurrentMin() As Single
            Get
                Return CType(Me("sngDetailCurrentMin"),Single)
            End Get
            Set
                Me("sngDetailCurrentMin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property sngDetailCurrentMax() As Single
            Get
                Return CType(Me("sngDetailCurrentMax"),Single)
            End Get
            Set
                Me("sngDetailCurrentMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PlotOverlayEnabled() As Boolean
            Get
                Return CType(Me("PlotOverlayEnabled"),Boolean)
            End Get
            Set
                Me("PlotOverlayEnabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property PlotOverlayNumberOfPlots() As Integer
            Get
                Return CType(Me("PlotOverlayNumberOfPlots"),Integer)
            End Get
            Set
                Me("PlotOverlayNumberOfPlots") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.0326")>  _
        Public Property PlottingSampleRate() As Double
            Get
                Return CType(Me("PlottingSampleRate"),Double)
            End Get
            Set
                Me("PlottingSampleRate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ResetPlotZoom() As Boolean
            Get
                Return CType(Me("ResetPlotZoom"),Boolean)
            End Get
            Set
                Me("ResetPlotZoom") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("RALBETO.obroRa.Updater.exe")>  _
        Public Property UpdaterProgram() As String
            Get
                Return CType(Me("UpdaterProgram"),String)
            End Get
            Set
                Me("UpdaterProgram") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property DigitalIONumberMax() As Integer
            Get
                Return CType(Me("DigitalIONumberMax"),Integer)
            End Get
            Set
                Me("DigitalIONumberMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property DigitalIOValidValue() As Integer
            Get
                Return CType(Me("DigitalIOValidValue"),Integer)
            End Get
            Set
                Me("DigitalIOValidValue") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("RALBETO.obroRa.Restarter.exe")>  _
        Public Property RestarterProgram() As String
            Get
                Return CType(Me("RestarterProgram"),String)
            End Get
            Set
                Me("RestarterProgram") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property CheckMotorsRebootSleepSec() As Integer
            Get
                Return CType(Me("CheckMotorsRebootSleepSec"),Integer)
            End Get
            Set
                Me("CheckMotorsRebootSleepSec") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ExtendPreloadLimit() As Boolean
            Get
                Return CType(Me("ExtendPreloadLimit"),Boolean)
            End Get
            Set
                Me("ExtendPreloadLimit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CameraAvailable() As Boolean
            Get
                Return CType(Me("CameraAvailable"),Boolean)
            End Get
            Set
                Me("CameraAvailable") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.obroRa.My.MySettings
            Get
                Return Global.obroRa.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
