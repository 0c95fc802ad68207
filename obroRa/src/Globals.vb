' Holds application-wide state and helpers for the controller front end: the directory layout, the
' active user and recipe, the actuator counts, pressure unit conversion and display text. The
' module constructor sets every path from the startup folder and persists language changes.
' Assigning gActiveSetup points the setup updater at SetupIO and raises SetupChanged, while
' MustSaveActiveRecipe only raises a flag that SaveActiveRecipe later consumes. giNumMotors and
' giNumMotorsMinusOne are kept in step through ActuatorCount, so loops such as those in
' SetPressureUnits can run 0 To giNumMotorsMinusOne. Plot range settings reset themselves to
' defaults whenever the stored minimum is not below the maximum, and pressure values always pass
' through PSI when changing units.
Option Strict On


Imports RALBETO.Framework.Plotting
Imports System.Threading
Imports System.IO
Imports RALBETO.Framework.Networking
Imports RALBETO.Framework.Core.UI
Imports obroRa.Networking
Imports RALBETO.Framework.Core
Imports Splat

Public Module Globals
    Public Const SimultaneousInjection As Boolean = True
    Public JaldenexLogin As Boolean = False
    Public UseThermal As Boolean = False
    Public RecallDiffNum As Boolean = False
    ''' <summary>
    ''' Writes through MaxActuatorCount are clamped to 0..24, so a request for 30 stores 24 and a
    ''' request for -2 stores 0.
    ''' </summary>
    Public giMaxMotors As New MaxActuatorCount
    Public giNumMotors As New ActuatorCount
    ''' <summary>
    ''' Kept equal to giNumMotors minus one by ActuatorCount and used as an inclusive loop bound;
    ''' with zero motors it is -1, so such loops run no iterations.
    ''' </summary>
    Public giNumMotorsMinusOne As New InternalVar
    Public gMoldImageName As String = Nothing
    ''' <summary>
    ''' 25 slots (indices 0 to 24) filled by BackUpMMImageAndPinLocation and read back by
    ''' RecallMoldMapImage, one pin position per mold setup entry.
    ''' </summary>
    Public gMoldMapPoint(24) As Point
    ''' <summary>
    ''' These two constants are near reciprocals (1 bar is about 14.5 psi); ConvertPressureUnits and
    ''' PressureConversion both convert through PSI with them.
    ''' </summary>
    Public Const PSIToBars As Single = 0.068947576!
    Public Const BarsToPSI As Single = 14.503773!
    Public gSelectedRecipe As String = Nothing
    Public gSelectedRecipeExternalDirectory As String = Nothing
    Public gSelectedRecipeIsExternal As Boolean
    Public gSelectedRecipeContent As Stream = Nothing

    Public gSelectedWiFiNetwork As String
    Public gSelectedWiFiAdapter As String

    Public _a_imm_status As Integer
    Public _a_imm_ready As Integer
    Public _a_screw_position As Integer
    Public _max_screws As Integer
    Public _a_xai As Integer
    Public _max_xai As Integer
    Public _a_xdi As Integer
    Public _max_xdi As Integer
    Public _max_drives As Integer
    Public _a_drive_input As Integer
    Public _input_drive_pdos As Integer
    Public _o_input_motor_pdo As Integer
    Public _o_drive_status As Integer
    Public _o_motor_status As Integer
    Public _o_motor_current As Integer
    Public _a_hpu_control As Integer
    Public _a_ao As Integer
    Public _motors_per_drive As Integer
    Public _signals_per_motor As Integer

    ''' <summary>
    ''' The module constructor runs before any member of Globals is first used, so the paths are set
    ''' from the startup folder before any other code reads them.
    ''' </summary>
    Sub New()
        SetPaths(Application.StartupPath)
        AddHandler Language.LanguageChanged, AddressOf OnLanguageChanged
    End Sub

    ''' <summary>
    ''' Writes the setting only when the active language differs from the stored one, so raising the
    ''' event again for the same language does not cause a redundant save.
    ''' </summary>
    Private Sub OnLanguageChanged()
        If CInt(Language.ActiveLanguage) <> My.Settings.Language Then
            My.Settings.Language = CInt(Language.ActiveLanguage)
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Packs a value into a signed 16-bit word that carries an unsigned count: the input is clamped
    ''' to 0..65535 and then reinterpreted as two's complement. For example, 40000 becomes 40000 -
    ''' 65536 = -25536, 65535 becomes -1, and 100 stays 100.
    ''' </summary>
    Public Function CK3Double2Count(ByVal value As Double) As Short
        If value > 65535 Then
            value = 65535
        ElseIf value < 0 Then
            value = 0
        End If
        ' CUShort rounds to the nearest integer, with halves going to the even neighbour, so 2.5
        ' gives 2 and 3.5 gives 4.
        Dim counts As UShort = CUShort(value)
        ' When bit 15 is clear the value already fits in a Short. When it is set, subtracting
        ' 65536 gives the same bit pattern as a negative Short.
        If (counts And &H8000) = 0 Then
            Return CShort(counts)
        Else
            Return CShort(counts - 65535 - 1)
        End If
    End Function

    ''' <summary>
    ''' Copies the pending mold image name and each setup entry's X/Y user values, so that
    ''' RecallMoldMapImage can put them back later. The setup must not have more than 25 entries,
    ''' the size of gMoldMapPoint.
    ''' </summary>
    Public Sub BackUpMMImageAndPinLocation()
        gMoldImageName = gActiveSetup.MoldImage.PendingUserValue
        For i As Integer = 0 To gActiveSetup.GetCount() - 1
            gMoldMapPoint(i) = New Point(gActiveSetup.MoldSetup(i).X.UserValue, gActiveSetup.MoldSetup(i).Y.UserValue)
        Next
    End Sub

    ''' <summary>
    ''' Restores the mold image and pin positions saved by BackUpMMImageAndPinLocation. The image
    ''' path is rebuilt from the backed-up file name inside sMoldSetupPath, so only the file name of
    ''' the backup is used.
    ''' </summary>
    Public Sub RecallMoldMapImage()
        If gMoldImageName IsNot Nothing Then
            gActiveSetup.MoldImage.Initialize(gMoldImageName)
            Dim imagePath As String = Path.Combine(sMoldSetupPath, Path.GetFileName(gMoldImageName))
            gActiveSetup.MoldImage.PendingUserValue = imagePath
            For i As Integer = 0 To gActiveSetup.MoldSetup.Length - 1
                gActiveSetup.MoldSetup(i).X.Initialize(gMoldMapPoint(i).X)
                gActiveSetup.MoldSetup(i).Y.Initialize(gMoldMapPoint(i).Y)
                gActiveSetup.MoldSetup(i).NozzleLocation = New Point(gMoldMapPoint(i).X, gMoldMapPoint(i).Y)
            Next
            ' Called after the entries are re-initialized, so that any pending edits left from
            ' before the recall are discarded.
            CommittableVarBase.ResetPendingUserValues()
        End If
        ' The backup is cleared even when nothing was restored, so a second call without a new
        ' backup does nothing.
        gMoldImageName = Nothing
    End Sub

    ''' <summary>
    ''' Returns False only for a production user when the ProductionAdjustProcess setting is off.
    ''' Every other user group, and production users with the setting on, may adjust values.
    ''' </summary>
    Public Function ProductionUserAdjustValues() As Boolean
        If gActiveUserGroup = CoreEnum.UserTypeEnum.ProductionUser And Not My.Settings.ProductionAdjustProcess Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The getter shows "unknown" for a null or empty name. The setter is private and is driven by
    ''' the gActiveUserGroup setter; it also pushes the name to the logging service so that later
    ''' log entries carry the current user.
    ''' </summary>
    Public Property gActiveUserName As String
        Get
            Return If(String.IsNullOrEmpty(_gActiveUserName), "unknown", _gActiveUserName)
        End Get
        Private Set(ByVal value As String)
            _gActiveUserName = value
            ' The logging service may not be registered yet (for example during start-up), in
            ' which case only the backing field changes.
            Dim svc = Locator.Current.GetService(Of ILoggingSvc)()
            If svc IsNot Nothing Then
                svc.User = New User(gActiveUserName)
            End If
        End Set
    End Property

    Private _gActiveUserName As String


    Public Property gActiveUserGroup As RALBETO.Framework.Core.CoreEnum.UserTypeEnum
        Get
            Return _activeUserGroup
        End Get
        Set(ByVal value As RALBETO.Framework.Core.CoreEnum.UserTypeEnum)
            ' The group is stored before the name is derived, so the logging service is updated as
            ' a side effect of each group change. Groups other than production and setup clear the
            ' name, which the getter then shows as "unknown".
            _activeUserGroup = value
            Select Case value
                Case CoreEnum.UserTypeEnum.ProductionUser
                    gActiveUserName = "Production User"
                Case CoreEnum.UserTypeEnum.SetupUser
                    gActiveUserName = "Setup User"
                Case Else
                    gActiveUserName = String.Empty
            End Select
        End Set
    End Property
    ''' <summary>
    ''' This initial value does not go through the setter, so the user name stays empty, and reads
    ''' as "unknown", until a group is assigned.
    ''' </summary>
    Private _activeUserGroup As RALBETO.Framework.Core.CoreEnum.UserTypeEnum = CoreEnum.UserTypeEnum.CtSetup
    Public ReadOnly Property gCurrentRecipe As String
        Get
            If gActiveSetup Is Nothing Then
                Return String.Empty
            End If

            Return gActiveSetup.Name
        End Get
    End Property
    ''' <summary>
    ''' Raised by OnSetupChanged; the sender is the setup itself and the arguments say whether a
    ''' file update is needed.
    ''' </summary>
    Public Event SetupChanged As EventHandler(Of SetupChangedEventArgs)
    Private _gActiveSetup As Setup = Nothing
    Public Property gActiveSetup As Setup
        Get
            Return _gActiveSetup
        End Get
        Set(ByVal value As Setup)
            ' Assigning the same instance again returns early, so subscribers are not notified
            ' twice and the updater hook is not reset.
            If value Is _gActiveSetup Then Exit Property
            _gActiveSetup = value
            ' With no active setup, the updater's callback is cleared so that pending commits do
            ' not call SetupIO. Otherwise SetupIO saves the new setup whenever the updater flushes
            ' variables.
            If value Is Nothing Then
                SetupUpdater.TheUpdater.UpdateProc = Nothing
            Else
                SetupUpdater.TheUpdater.UpdateProc = AddressOf SetupIO
            End If
            OnSetupChanged(value, True)
        End Set
    End Property

    ''' <summary>
    ''' Callback for the setup updater. It logs which process or variable type started the save,
    ''' using the first variable only, and then writes the active setup to disk. An empty batch
    ''' saves nothing.
    ''' </summary>
    Private Sub SetupIO(ByVal variables As CommittableVarBase())
        If gActiveSetup Is Nothing Then Return
        If variables.Length <= 0 Then
            Exit Sub
        End If
        If variables(0).ProcessName Is Nothing Then
            DebugItNow($"{variables(0).[GetType]()} triggered a save")
        Else
            DebugItNow($"{variables(0).ProcessName} triggered a save")
        End If

        ' Sets the deferred-save flag as well, so the next SaveActiveRecipe call writes the setup
        ' once more even though it is saved on the next line.
        MustSaveActiveRecipe()
        gActiveSetup.Save(False)
    End Sub

    Private _mustSaveActiveRecipe As Boolean = False
    ''' <summary>
    ''' Only records that a save is due; the actual write happens the next time SaveActiveRecipe
    ''' runs.
    ''' </summary>
    Public Sub MustSaveActiveRecipe()
        _mustSaveActiveRecipe = True
    End Sub

    ''' <summary>
    ''' Writes the active setup only if MustSaveActiveRecipe was called since the last save. Calling
    ''' it repeatedly without new requests does nothing.
    ''' </summary>
    Public Sub SaveActiveRecipe()
        If _mustSaveActiveRecipe = False Then Exit Sub

        ' The flag is cleared before the null check, so a save requested while no setup is active
        ' is dropped rather than kept for a later setup.
        _mustSaveActiveRecipe = False
        If gActiveSetup Is Nothing Then Exit Sub

        gActiveSetup.Save(False)

    End Sub

    ''' <summary>
    ''' Events for any setup other than the active one are ignored, so listeners only ever see
    ''' changes to gActiveSetup.
    ''' </summary>
    Public Sub OnSetupChanged(ByVal setup As Setup, ByVal fileUpdateNeeded As Boolean)
        If setup IsNot gActiveSetup Then Return
        RaiseEvent SetupChanged(setup, New SetupChangedEventArgs(fileUpdateNeeded))
    End Sub

    ''' <summary>
    ''' Carries the flag passed to OnSetupChanged; gActiveSetup's setter always passes True.
    ''' </summary>
    Public Class SetupChangedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal fileUpdateNeeded As Boolean)
            Me.FileUpdateNeeded = fileUpdateNeeded
        End Sub
        Public ReadOnly FileUpdateNeeded As Boolean
    End Class

    Public sAppStartupPath As String
    Public sRestorePath As String
    Public sImagePath As String
    Public sResourcesPath As String
    Public sUserPath As String
    Public sTracePath As String
    Public sMoldSetupPath As String
    Public sConnectionSetup As String
    Public sSoftwareSetupPath As String
    Public sUserFunction As String
    Public sLogPath As String
    Public sSystem As String
    Public sSystemActiveReports As String
    Public ReportCssPath As String

    ' Note: SetPaths is called once during application initialization
    '  with Application.StartupPath. The intent is to allow for
    '  unit testing by setting Globals to different root directories.
    Public Sub SetPaths(ByVal root As String)
        ' Every path is derived from the given root. For a root "R" this gives "R\User\Traces",
        ' "R\User\Setups\Molds", "R\User\Setups\Connections" and "R\System\ActiveReports".
        sAppStartupPath = root
        sRestorePath = Path.Combine(root, "Restore")
        sImagePath = Path.Combine(root, "Images")
        sUserPath = Path.Combine(root, "User")
        sResourcesPath = Path.Combine(root, "Resources")
        sTracePath = Path.Combine(sUserPath, "Traces")
        sMoldSetupPath = Path.Combine(sUserPath, "Setups", "Molds")
        sConnectionSetup = Path.Combine(sUserPath, "Setups", "Connections")
        sSoftwareSetupPath = Path.Combine(sUserPath, "Setups", "obroRa")
        sUserFunction = Path.Combine(sUserPath, "Users")
        sLogPath = Path.Combine(root, "Logs")
        sSystem = Path.Combine(root, "System")
        sSystemActiveReports = Path.Combine(sSystem, "ActiveReports")
        ' Report stylesheets are looked up directly in the System folder, not in a subfolder of
        ' it.
        ReportCssPath = sSystem

        ' The language files are also looked up relative to the root, so a test root redirects
        ' them too.
        Language.LanguagePath = root

    End Sub

    ''' <summary>
    ''' Returns an empty string for a null or empty root; otherwise it returns the root unchanged.
    ''' </summary>
    Public Function GetRemovableRecipePath(ByVal removableMediaRoot As String) As String
        If String.IsNullOrEmpty(removableMediaRoot) Then
            Return String.Empty
        End If

        Return removableMediaRoot
    End Function
    Public Enum YaxisIndex
        Pos
        Vel
        Fe
        Sp
        ExtraAi
        Current
    End Enum
    Public Const MinVelocityValue As Single = 0.05
    Public Const MinAccelValue As Single = 0.01
    Public Const delaybetweenMCandSOI As Integer = 500
    Public Enum ValveType
        <ComponentModel.Description("I18N_ValveTypeProportional")>
        Proportional
        <ComponentModel.Description("I18N_ValveTypeSolenoid")>
        Solenoid
    End Enum

    ''' <summary>
    ''' RawCounts is numbered 3, so a stored value of 2 matches no member. GetPressureUnits shows
    ''' such a value as PSI, and the PressureUnitsType overload of AppendUnitsText throws
    ''' NotImplementedException for it.
    ''' </summary>
    Public Enum PressureUnitsType
        PSI
        BAR
        RawCounts = 3
    End Enum

    Public Enum Plots
        Pos
        Vel
        Fe
        Ai1
        Ai2
        inj1
        inj2
        inj3
        Pressure
        Current
        PM_Pos
        PM_Pos_Plus
        PM_Pos_Minus
        PM_Errors
        PM_PreCntrl
        PM_PreCntrl_Plus
        PM_PreCntrl_Minus
    End Enum

    Public Enum PM_Plot_Type
        Low
        Nominal
        High
    End Enum

    Public TheRunMode As RunMode = RunMode.LiveController
    Public Enum RunMode
        LiveController
        NewSimulator
    End Enum

    ''' <summary>
    ''' Only BAR gives the bar label; every other stored value, RawCounts included, is labelled PSI.
    ''' </summary>
    Public Function GetPressureUnits() As String
        Select Case CType(My.Settings.PressureUnits, PressureUnitsType)
            Case PressureUnitsType.BAR
                Return LanguageI18N.I18N_UnitsBars
            Case Else
                Return LanguageI18N.I18N_UnitsPSI
        End Select
    End Function

    ''' <summary>
    ''' Reads the PMAC from the current connection on every access, so it follows reconnects and can
    ''' be Nothing, which IsSystemHomed checks for.
    ''' </summary>
    Public ReadOnly Property _pmac As PMAC
        Get
            Return ConnectionMgr.Current.PMAC
        End Get
    End Property

    Public Enum ControlMode
        <ComponentModel.Description("I18N_ControlModeCloseLoop")>
        ClosedLoopControl   ' Closed loop is selected      
        <ComponentModel.Description("I18N_ControlModeCloseLoopForcedClose")>
        ClosedLoopWithForceClosed   'Closed loop forced close (old keep pin close), pin valve opens only for safety
        <ComponentModel.Description("I18N_ControlModeOpenLoopFeedback")>
        OpenedLoopControl 'Open loop selected with Position feedback only
        <ComponentModel.Description("I18N_ControlModeKeepClosed")>
        KeepPinClosedControl 'Keep pin closed during production (CL control is not used, and pin valve is closed)
        <ComponentModel.Description("I18N_ControlModeOpenLoopNoFeedback")>
        OpenedLoopNoPosFeedback 'Open loop selected without Position feedback
    End Enum

    Public AutoSave As AutoSaveMode = AutoSaveMode.SaveToDisk
    Public Enum AutoSaveMode
        SaveToDisk
        PromptUser
    End Enum


    Public Enum RmsReporting
        LastReportOnly
        AllReportsInQueue
    End Enum

    Public Enum RmsPlots
        PinPosRms
        YellowLine
    End Enum

    Public Enum TemperatureUnitsType
        Celsius
        Fahrenheit
    End Enum

    Public Enum FeatureState
        NotPresent
        Disabled
        Enabled
    End Enum

    Public LogRoot As New LogRootData

    ''' <summary>
    ''' The run log's root: the cycle parameter profile selected for it.
    ''' </summary>
    Public Class LogRootData
        Public ReadOnly CycleParams As New CycleParamsLog

        Public Class CycleParamsLog
            Public Property SelectedProfile As String
        End Class
    End Class

    ''' <summary>
    ''' The controller's calibration status codes (PMAC_Commands.Calibration_Status) under the names
    ''' the alarms use.
    ''' </summary>
    Public Enum CalibrationStatus
        NOT_DEFINED = Calibration_Status.k_cal_not_calibrated
        PROGRESS = Calibration_Status.k_cal_status_OK
        ERR_DID_NOT_MOVE = Calibration_Status.k_cal_status_Not_Responding
        ERR_NOT_ENOUGH_MOVEMENT = Calibration_Status.k_cal_status_Invalid_Range
        ERR_REVERSE = Calibration_Status.k_cal_status_Reverse
        ERR_STUCK_AT_LIMIT = Calibration_Status.k_cal_stuck_at_limit
        ERR_CANT_FIND_LIMIT = Calibration_Status.k_cal_cant_find_limit
        ERR_DIDNT_CLOSE = Calibration_Status.k_cal_failed_to_close
        ERR_MOTOR_DIDNT_ENABLE = Calibration_Status.k_cal_motor_did_not_enable
        ERR_HOME_CURRENT_TIMEOUT = Calibration_Status.k_cal_motor_did_not_reach_current
        ERR_MOTOR_DIDNT_MOVE_FROM_STOP = Calibration_Status.k_cal_motor_did_not_move_from_hardstop
    End Enum

    ''' <summary>
    ''' The controller's preload status codes (PMAC_Commands.PreLoad_Status) under the names the
    ''' alarms use.
    ''' </summary>
    Public Enum PreloadStatus
        NOT_DEFINED = PreLoad_Status.k_preload_init
        PROGRESS = PreLoad_Status.k_preload_status_OK
        ERR_FAILED_TO_GET_BACK = PreLoad_Status.k_preload_failed_to_move_back
        ERR_FAILED_TO_FIND_GATE = PreLoad_Status.k_preload_failed_to_find_gate
        ERR_REACHED_MAX_CALIB_TRAVEL = PreLoad_Status.k_preload_reached_max_travel
    End Enum

    Public Enum FilterType
        ALL
        Default_Columns
        Sequencer
        All_Velocity
        Velocity_Stage1
        Velocity_Stage2
        Velocity_Stage3
        Boost
        PIDs
    End Enum

    ''' <summary>
    ''' The values 1 and 2 match the injectionSignal numbers that DoesMotorStartOnInjection accepts,
    ''' and the zone assignment values it compares against.
    ''' </summary>
    Public Enum InjAssignment
        Inj1 = 1
        Inj2 = 2
    End Enum

    <Flags>
    Public Enum InjectionState
        None = 0
        MC = 1
        Inj1 = 2
        Inj2 = 4
        Inj3 = 8
        ''' <summary>
        ''' Combines the three screw flags, giving the value 14, so a test against AnyScrew ignores
        ''' the MC bit (1).
        ''' </summary>
        AnyScrew = Inj1 Or Inj2 Or Inj3
    End Enum

    Public Enum EnumUnitsType
        None = -1
        UnitsTypePosition = 0
        UnitsTypeVelocity = 1
        UnitsTypeSeconds = 2
        UnitsTypePercentage = 3
        UnitsTypeVelocityOutput = 4
        UnitsTypeTemperatureCelsius = 5
        UnitsTypePressure = 6
        UnitsTypeResistance = 7
        UnitsTypeCurrent = 8
    End Enum

    Public Enum SignalTriggerTime
        Immediately = 1
        OnEndOfInjection = 2
        OnMoldOpen = 3
    End Enum

    Public Enum ProfileCheckType
        LoginOrLoad = 0
        ExiteShop = 1
        DisconnectOrlogOut = 2
    End Enum

    ''' <summary>
    ''' Stops the per-motor PLC programs and restarts one for each configured motor. When the count
    ''' is zero, all of them are left disabled.
    ''' </summary>
    Public Sub RestartAutoPLCS()
        ' The whole range is disabled first, so programs for motors that have since been removed
        ' do not keep running.
        ConnectionMgr.Current.DeviceServer.SendCommand("DIS PLC8..31")
        ' Gives the controller 100 ms to process the disable command before the enable command is
        ' sent.
        Threading.Thread.Sleep(100)
        If giNumMotors > 0 Then
            ' With one motor only PLC8 is enabled; otherwise the range ends at IoValue + 7, so 4
            ' motors send "ENA PLC8..11".
            If giNumMotors.UserValue = 1 Then
                ConnectionMgr.Current.DeviceServer.SendCommand("ENA PLC8")
            Else
                'This will sending other motors with the same IO Indexing, need to use IO Addressing. 
                ConnectionMgr.Current.DeviceServer.SendCommand(String.Format("ENA PLC8..{0}", giNumMotors.IoValue + 7))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Splits a packed firmware number into three bytes, highest first; for example &amp;H010203
    ''' gives {1, 2, 3}. Bits above 23 are ignored, and the initial {1, 0, 0} is always overwritten.
    ''' </summary>
    Public Function GetFirmareVersion(ByVal FirmwareVersionHex As Integer) As Integer()
        Dim version As Integer() = {1, 0, 0}
        version(0) = (FirmwareVersionHex >> 16) And &HFF
        version(1) = (FirmwareVersionHex >> 8) And &HFF
        version(2) = (FirmwareVersionHex >> 0) And &HFF
        Return version
    End Function

#Region "Globals settings for thread"

    ''' <summary>
    ''' Each getter here checks its min/max pair. If the minimum is not strictly below the maximum,
    ''' both are reset to the pair's defaults through the setters, which saves the settings. A
    ''' stored pair of 5 and 5 therefore reads back as -16 and 0.
    ''' </summary>
    Public Property DetailPosMin As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailPosMin, My.Settings.sngDetailPosMax) Then
                Globals.DetailPosMin = -16
                DetailPosMax = 0
            End If
            Return My.Settings.sngDetailPosMin
        End Get

        Set(ByVal Value As Single)
            ' An unchanged value returns early, so repeated assignments do not rewrite the
            ' settings file.
            If Value = My.Settings.sngDetailPosMin Then Exit Property
            My.Settings.sngDetailPosMin = Value
            My.Settings.Save()

        End Set
    End Property


    Public Property DetailPosMax As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailPosMin, My.Settings.sngDetailPosMax) Then
                DetailPosMin = -16
                Globals.DetailPosMax = 0
            End If
            Return My.Settings.sngDetailPosMax
        End Get
        Set(ByVal Value As Single)
            If Value = My.Settings.sngDetailPosMax Then Exit Property
            My.Settings.sngDetailPosMax = Value

            My.Settings.Save()

        End Set
    End Property

    ''' <summary>
    ''' The current pair resets to 0 and 10 when the stored minimum is not below the maximum.
    ''' </summary>
    Public Property DetailCurrentMin As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailCurrentMin, My.Settings.sngDetailCurrentMax) Then
                Globals.DetailCurrentMin = 0
                DetailCurrentMax = 10
            End If
            Return My.Settings.sngDetailCurrentMin
        End Get

        Set(ByVal Value As Single)
            If Value = My.Settings.sngDetailCurrentMin Then Exit Property
            My.Settings.sngDetailCurrentMin = Value
            My.Settings.Save()

        End Set
    End Property


    Public Property DetailCurrentMax As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailCurrentMin, My.Settings.sngDetailCurrentMax) Then
                DetailCurrentMin = 0
                Globals.DetailCurrentMax = 10
            End If
            Return My.Settings.sngDetailCurrentMax
        End Get
        Set(ByVal Value As Single)
            If Value = My.Settings.sngDetailCurrentMax Then Exit Property
            My.Settings.sngDetailCurrentMax = Value

            My.Settings.Save()

        End Set
    End Property

    ''' <summary>
    ''' Unlike the other detail settings, this value has no partner and is returned without any
    ''' range check.
    ''' </summary>
    Public Property DetailVelMax As Single
        Get
            Return My.Settings.sngDetailVelMax
        End Get
        Set(ByVal Value As Single)
            If Value = My.Settings.sngDetailVelMax Then Exit Property
            My.Settings.sngDetailVelMax = Value

            My.Settings.Save()

        End Set
    End Property

    ''' <summary>
    ''' The following-error pair resets to -1 and 1; the pairs below reset to 0 and 100.
    ''' </summary>
    Public Property DetailFeMin As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailFeMin, My.Settings.sngDetailFeMax) Then
                Globals.DetailFeMin = -1
                DetailFeMax = 1
            End If
            Return My.Settings.sngDetailFeMin
        End Get

        Set(ByVal Value As Single)
            If Value = My.Settings.sngDetailFeMin Then Exit Property
            My.Settings.sngDetailFeMin = Value

            My.Settings.Save()

        End Set
    End Property

    Public Property DetailFeMax As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailFeMin, My.Settings.sngDetailFeMax) Then
                DetailFeMin = -1
                Globals.DetailFeMax = 1
            End If
            Return My.Settings.sngDetailFeMax
        End Get
        Set(ByVal Value As Single)

            If Value = My.Settings.sngDetailFeMax Then Exit Property
            My.Settings.sngDetailFeMax = Value
            My.Settings.Save()

        End Set
    End Property

    Public Property DetailSpMin As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailSpMin, My.Settings.sngDetailSpMax) Then
                Globals.DetailSpMin = 0
                DetailSpMax = 100
            End If
            Return My.Settings.sngDetailSpMin
        End Get

        Set(ByVal Value As Single)
            If Value = My.Settings.sngDetailSpMin Then Exit Property
            My.Settings.sngDetailSpMin = Value
            My.Settings.Save()

        End Set
    End Property


    Public Property DetailSpMax As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailSpMin, My.Settings.sngDetailSpMax) Then
                DetailSpMin = 0
                Globals.DetailSpMax = 100
            End If
            Return My.Settings.sngDetailSpMax
        End Get
        Set(ByVal Value As Single)
            If Value = My.Settings.sngDetailSpMax Then Exit Property
            My.Settings.sngDetailSpMax = Value
            My.Settings.Save()

        End Set

    End Property

    Public Property DetailForceMin As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailForceMin, My.Settings.sngDetailForceMax) Then
                Globals.DetailForceMin = 0
                DetailForceMax = 100
            End If
            Return My.Settings.sngDetailForceMin
        End Get

        Set(ByVal Value As Single)
            If Value = My.Settings.sngDetailForceMin Then Exit Property
            My.Settings.sngDetailForceMin = Value

            My.Settings.Save()

        End Set
    End Property

    Public Property DetailForceMax As Single
        Get
            If Not IsValidRange(My.Settings.sngDetailForceMin, My.Settings.sngDetailForceMax) Then
                DetailForceMin = 0
                Globals.DetailForceMax = 100
            End If
            Return My.Settings.sngDetailForceMax
        End Get

        Set(ByVal Value As Single)
            If Value = My.Settings.sngDetailForceMax Then Exit Property
            My.Settings.sngDetailForceMax = Value
            My.Settings.Save()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Works out which injection a motor's first sequencer step waits on. A start on MC gives 0; a
    ''' start on SOI1 or SP1 gives the motor's zone assignment (1 or 2); any other trigger gives 0.
    ''' The selector only picks live or pending for the start event; the zone assignment is always
    ''' read from the pending value.
    ''' </summary>
    Public Function InjectionStartEvent(ByVal MotorId As Integer, ByVal valueSelector As ValueSelector) As Integer
        Dim intStartsOn As Integer
        Select Case valueSelector
            Case ValueSelector.LiveValue
                intStartsOn = Controller._ss_start_event(0, MotorId).IoValue
            Case ValueSelector.PendingValue
                intStartsOn = Controller._ss_start_event(0, MotorId).PendingUserValue
            Case Else
                Throw New ArgumentException()
        End Select
        ' For example, a pending start event of SOI1_ON with the motor assigned to Inj2 returns 2.
        Select Case intStartsOn
            Case StepSequencer.MoveTriggerType.MC_ON
                Return 0
            Case StepSequencer.MoveTriggerType.SOI1_ON, StepSequencer.MoveTriggerType.SP1
                Return Controller._ZoneAssignment(MotorId).PendingUserValue
            Case Else
                Return 0
        End Select

    End Function
    ''' <summary>
    ''' Decides whether a motor command should be sent for a given injection signal (1 or 2). Signal
    ''' 0, indexer moves, and starts on MC or ExtraAi always return True. Otherwise the motor must
    ''' start on SOI1_ON or SP1 and its pending zone assignment must match the signal. Any other
    ''' signal, or an unknown selector, throws.
    ''' </summary>
    Public Function DoesMotorStartOnInjection(ByVal injectionSignal As Integer, ByVal iMotor As Integer, ByVal valueSelector As ValueSelector) As Boolean
        ' If no injection is assigned to screw, then always send the motor move
        If injectionSignal = 0 Then Return True

        ' If indexer mode always send command
        If Controller._ss_move_type(0, iMotor).IoValue = StepSequencer.MoveType.Indexer Then
            Return True
        End If
        Dim iStartsOn As StepSequencer.MoveTriggerType
        Select Case valueSelector
            Case ValueSelector.LiveValue
                iStartsOn = CType(Controller._ss_start_event(0, iMotor).IoValue, StepSequencer.MoveTriggerType)
            Case ValueSelector.PendingValue
                iStartsOn = CType(Controller._ss_start_event(0, iMotor).PendingUserValue, StepSequencer.MoveTriggerType)
            Case Else
                Throw New ArgumentException()
        End Select

        ' The motor is assigned to start on MC then send the command to the PMAC
        ' sequencing handles the delay time after MC starts.
        If iStartsOn = StepSequencer.MoveTriggerType.MC_ON OrElse iStartsOn = StepSequencer.MoveTriggerType.ExtraAi Then
            Return True
        End If
        ' For example, a motor that starts on SP1 and is assigned to Inj2 returns False for signal
        ' 1 and True for signal 2.
        Select Case injectionSignal
            ' This is a fix for screws on INJ1 here if it is set to start on SOI 2 do not leave it starting on SOI 2 for ever
            Case 1
                Return Controller._ZoneAssignment(iMotor).PendingUserValue = InjAssignment.Inj1 And
                       (iStartsOn = StepSequencer.MoveTriggerType.SOI1_ON OrElse iStartsOn = StepSequencer.MoveTriggerType.SP1)

            Case 2
                Return Controller._ZoneAssignment(iMotor).PendingUserValue = InjAssignment.Inj2 And
                       (iStartsOn = StepSequencer.MoveTriggerType.SOI1_ON OrElse iStartsOn = StepSequencer.MoveTriggerType.SP1)

            Case Else
                Throw New ArgumentException(String.Format("Unknown injection signal {0}", injectionSignal))
        End Select
    End Function

    ''' <summary>
    ''' Builds a zone caption from the one-based zone number, the assignment text and the zone's
    ''' description. When withCycleNumber is set, the caption is prefixed with a space and followed
    ''' by the cycle number, using the PMAC's last gathered cycle when cycleNumber is left at -1.
    ''' </summary>
    Public Function gZoneLabel(ByVal ZoneID As Integer, Optional ByVal withCycleNumber As Boolean = False, Optional ByVal cycleNumber As Integer = -1) As String

        If withCycleNumber Then
            Return String.Format(" {0}, {1}: {2}", gZoneLabel(ZoneID, False), LanguageI18N.I18N_cycle, If(cycleNumber = -1, CObj(_pmac.LastGatheredData.CycleNumber), CObj(cycleNumber)))

        End If

        ' For zone 0 this gives "(1) (Injection 1) Description" when a second injection is
        ' enabled, and "(1)  Description", with an empty middle part, when it is not.
        Return String.Format("({0}) {1} {2}", ZoneID + 1, AssignmentText(ZoneID), gActiveSetup.MoldSetup(ZoneID).Description.UserValue)
    End Function
    ''' <summary>
    ''' Returns the bracketed injection label only when a second injection is enabled in the pending
    ''' settings; any assignment other than Inj1 is shown as injection 2.
    ''' </summary>
    Public Function AssignmentText(ByVal ZoneID As Integer) As String
        'IF injection 2 is disabled do not show
        Dim sDisplayText As String = ""
        If Controller.inj_2_enabled.PendingUserValue Then
            sDisplayText = String.Format("({0})", IIf(Controller._ZoneAssignment(ZoneID).PendingUserValue = Globals.InjAssignment.Inj1, LanguageI18N.I18N_Injection & " 1", LanguageI18N.I18N_Injection & " 2").ToString)
        End If
        Return sDisplayText


    End Function
    Public GlobalAiObj As AiObject
    Public Controller As ControllerParameters
    Public Imm As ImmParameters 'Holds global variables for Imm Monitors (Input)
    Public HPU As HPUParameters 'Holds global variables for HPU Monitors (Input , Output)
    Public theProcessMonitor As ProcessMonitoringParameters
    Public theMoldMap As MoldMapParameters
    ''' <summary>
    ''' Not created by InstantiateClasses, so it stays Nothing until it is assigned somewhere else.
    ''' </summary>
    Public TraceManager As TraceDataStorage
    ''' <summary>
    ''' Each parameter object is created only if it is still Nothing, so calling this again keeps
    ''' the existing instances. If a constructor throws, the error is logged and the objects after
    ''' it in the list are left unset.
    ''' </summary>
    Public Sub InstantiateClasses()
        Try
            If GlobalAiObj Is Nothing Then
                GlobalAiObj = New AiObject
            End If
            If Controller Is Nothing Then
                Controller = New ControllerParameters
            End If
            If Imm Is Nothing Then
                Imm = New ImmParameters
            End If
            If HPU Is Nothing Then
                HPU = New HPUParameters
            End If
            If theProcessMonitor Is Nothing Then
                theProcessMonitor = New ProcessMonitoringParameters
            End If
            If theMoldMap Is Nothing Then
                theMoldMap = New MoldMapParameters
            End If

        Catch ex As Exception
            DebugItNow(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a unit label to a formatted value. None and unknown types return the value unchanged.
    ''' Pressure is labelled in the units from the settings, through the PressureUnitsType overload,
    ''' so the label follows SetPressureUnits.
    ''' </summary>
    Public Function AppendUnitsText(ByVal value As String, ByVal units As EnumUnitsType, Optional ByVal tight As Boolean = False) As String
        Dim uniStr As String
        Select Case units
            Case EnumUnitsType.None
                Return value
            Case EnumUnitsType.UnitsTypePercentage
                uniStr = "%"
            Case EnumUnitsType.UnitsTypePosition
                uniStr = LanguageI18N.I18N_mm
            Case EnumUnitsType.UnitsTypePressure
                ' Casts the stored setting to the enum; a value outside PSI, BAR or RawCounts
                ' reaches the Case Else of that overload and throws.
                Return AppendUnitsText(value, CType(My.Settings.PressureUnits, PressureUnitsType), tight)
            Case EnumUnitsType.UnitsTypeResistance
                uniStr = LanguageI18N.I18N_ResistanceUnit
            Case EnumUnitsType.UnitsTypeSeconds
                uniStr = LanguageI18N.I18N_sec
            Case EnumUnitsType.UnitsTypeTemperatureCelsius
                uniStr = "ºC"
            Case EnumUnitsType.UnitsTypeVelocity, EnumUnitsType.UnitsTypeVelocityOutput
                uniStr = LanguageI18N.I18N_mmpersec
            Case EnumUnitsType.UnitsTypeCurrent
                uniStr = "A"
            Case Else
                Return value
        End Select
        Return AppendUnitsText(value, uniStr, tight)
    End Function

    Public Function AppendUnitsText(ByVal value As String, ByVal units As PressureUnitsType, Optional ByVal tight As Boolean = False) As String
        Dim unitsStr As String
        Select Case units
            Case PressureUnitsType.PSI
                unitsStr = LanguageI18N.I18N_PSI
            Case PressureUnitsType.BAR
                unitsStr = LanguageI18N.I18N_BAR
            Case PressureUnitsType.RawCounts
                unitsStr = LanguageI18N.I18N_Counts
            Case Else
                Throw New NotImplementedException()
        End Select
        Return AppendUnitsText(value, unitsStr, tight)
    End Function

    ''' <summary>
    ''' With tight set, the label is attached directly ("12%"); otherwise it is added in brackets
    ''' after a space ("12 (%)").
    ''' </summary>
    Private Function AppendUnitsText(ByVal value As String, ByVal units As String, ByVal tight As Boolean) As String
        If tight Then
            Return value & units
        Else
            Return String.Format("{0} ({1})", value, units)
        End If
    End Function

    Public Function TrueOrFalseToUser(ByVal sValue As Boolean) As String
        If sValue Then
            Return LanguageI18N.I18N_Yes
        Else
            Return LanguageI18N.I18N_No
        End If
    End Function
    ' Wrapper for Error Log Function
    Public Sub DebugItNow(ByVal ex As Exception)
        ' The logging service is resolved from the Splat locator on every call, not cached.
        Dim Log = Locator.Current.GetService(Of ILoggingSvc)()
        Log.LogErrorException(String.Empty, ex)
    End Sub
    ' Wrapper for Debug Log Function
    Public Sub DebugItNow(ByVal message As String)
        Dim Log = Locator.Current.GetService(Of ILoggingSvc)()

        Log.LogDebug(message)
    End Sub
    ''' <summary>
    ''' Splits a controller command longer than 100 characters into pieces of at most 100
    ''' characters. Each cut is placed so that a name and its "=" assignment stay together in the
    ''' same piece. A command of 100 characters or fewer comes back as a one-element array.
    ''' </summary>
    Public Function trimCommand(ByVal command As String) As String()
        Dim trimmedCommand As String
        Dim sReturn() As String

        Dim i As Integer
        i = 0
        Dim ikay As Integer
        ikay = 0

        Do Until Len(command) <= 100

            trimmedCommand = command.Substring(0, 100)
            ' Looks only within the first 100 characters, so the cut always falls inside that
            ' window.
            ikay = trimmedCommand.LastIndexOf("=")  'look for the last equals sign

            ' Walks back from the last "=" to the nearest letter. Digits in a name such as P101
            ' are skipped, so the cut lands before the "P" rather than inside the number.
            Do Until ikay < 0
                If Char.IsLetter(trimmedCommand.Chars(ikay)) Then
                    'If the character at position ikay is a letter then stop
                    Exit Do
                End If
                ikay = ikay - 1
            Loop

            ' The piece ends just before that letter. For "...x P101=6" with "=" at index 97 and
            ' "P" at index 93, the piece is characters 0 to 92.
            trimmedCommand = command.Substring(0, ikay)
            ReDim Preserve sReturn(i)
            sReturn(i) = trimmedCommand
            i = i + 1

            ' The remainder starts at the letter, so the next pass begins with the whole name and
            ' its assignment.
            command = command.Substring(ikay)

        Loop
        ' Whatever is left, now 100 characters or fewer, becomes the last element.
        ReDim Preserve sReturn(i)
        sReturn(i) = command

        Return sReturn

    End Function
    ''' <summary>
    ''' Requires max strictly greater than min, so equal bounds count as invalid; this is what
    ''' triggers the resets in the Detail properties.
    ''' </summary>
    Public Function IsValidRange(ByVal minValue As single , ByVal maxValue as single) As Boolean
        return (maxValue > minValue)
    End Function

    ''' <summary>
    ''' Text that does not parse as a Single, including null or empty text, makes the range invalid.
    ''' </summary>
    Public Function IsValidRange(ByVal minText As String, ByVal maxText As String) As Boolean
        Dim minValue As Single
        Dim maxValue As Single

        If Single.TryParse(minText, minValue) AndAlso Single.TryParse(maxText, maxValue) Then
            Return IsValidRange(minValue, maxValue)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Describes a raw analog channel for ConvertPressureUnits: counts at zero pressure, the
    ''' full-scale pressure stored in PSI, and the count span that matches that pressure.
    ''' </summary>
    Public Class PressureConversion
        Public Const NoCoversionNeeded As Integer = Integer.MinValue
        Public ReadOnly ZeroOffset As Single
        Public ReadOnly PsiRange As Single
        Public ReadOnly AiRange As Single

        Public Sub New(zeroOffset As Single, range As Single, aiRange As Single, units As PressureUnitsType)
            Me.ZeroOffset = zeroOffset
            Select Case units
                Case PressureUnitsType.BAR
                    ' A bar range is turned into PSI here, so ConvertPressureUnits can always work
                    ' from PSI. Any units other than BAR or PSI throw.
                    Me.PsiRange = range * BarsToPSI
                Case PressureUnitsType.PSI
                    Me.PsiRange = range
                Case Else
                    Throw New ArgumentException(NameOf(units))
            End Select
            Me.AiRange = aiRange
        End Sub
    End Class

    ''' <summary>
    ''' Converts in two steps, first into PSI and then from PSI into the target units. RawCounts in
    ''' either direction needs conversionParameters. For example, 100 bar becomes 1450.3773 psi,
    ''' which is returned as 1450.
    ''' </summary>
    Public Function ConvertPressureUnits(ByVal value As Single, ByVal fromUnits As PressureUnitsType, ByVal toUnits As PressureUnitsType, Optional ByVal conversionParameters As PressureConversion = Nothing) As Single
        If fromUnits = toUnits Then
            ' Identical units skip the conversion but still round, so callers always get whole
            ' numbers.
            Return CSng(Math.Round(value))
        End If
        ' convert fromUnits to PSI
        Dim psiValue As Single
        Select Case fromUnits

            Case PressureUnitsType.BAR
                psiValue = value * BarsToPSI
            Case PressureUnitsType.PSI
                psiValue = value
            Case PressureUnitsType.RawCounts
                With conversionParameters
                    ' Linear scaling from counts. With ZeroOffset 1000, PsiRange 3000 and AiRange
                    ' 30000, a count of 16000 gives 3000 * 15000 / 30000 = 1500 psi.
                    psiValue = (.PsiRange * (value - .ZeroOffset)) / .AiRange
                End With
            Case Else
                Throw New NotImplementedException
        End Select
        ' convert from PSI to toUnits
        Dim outputValue As Single
        Select Case toUnits
            Case PressureUnitsType.BAR
                outputValue = psiValue * PSIToBars
            Case PressureUnitsType.PSI
                outputValue = psiValue
            Case PressureUnitsType.RawCounts
                With conversionParameters
                    ' The inverse of the counts case: 1500 psi with the same parameters gives 1000
                    ' + 30000 * 1500 / 3000 = 16000 counts.
                    outputValue = .ZeroOffset + ((.AiRange * psiValue) / .PsiRange)
                End With
            Case Else
                Throw New NotImplementedException
        End Select
        ' Math.Round rounds halves to the even neighbour, so 2.5 gives 2 and 3.5 gives 4.
        Return CSng(Math.Round(outputValue))
    End Function

    ''' <summary>
    ''' Maps counts to pressure through the channel's pending offset and span, where 15000 counts
    ''' equals the span. For an active channel with offset 1500 and span 3000, 9000 counts gives
    ''' (9000 - 1500) * 3000 / 15000 = 1500. An inactive channel skips the offset and scales by the
    ''' largest pressure span instead.
    ''' </summary>
    Public Function CountsToPressure(counts As Single, aiID As Integer, pressureUnits As PressureUnitsType) As Single
        Dim sngPressure As Single = counts

        Dim blnIsActive As Boolean = GlobalAiObj.GetActiveIDs(ValueSelector.PendingValue).Contains(aiID)
        ' The index is only looked up for an active channel; the -1 placeholder is never used
        ' because every indexed read below is guarded by blnIsActive.
        Dim intIndex As Integer = If(blnIsActive, GlobalAiObj.GetAnalogIndexFromID(aiID), -1)

        'First Offset the counts 
        If blnIsActive Then sngPressure = Math.Max(sngPressure - GlobalAiObj._offset(intIndex).PendingUserValue, 0)

        'Then scale counts using the analog input span
        If blnIsActive Then
            sngPressure *= GlobalAiObj._span(intIndex).PendingUserValue
        Else
            'the pressure profile does not have a span so it should be the largest value as default.
            sngPressure *= MaxPressureSpan(ValueSelector.PendingValue)
        End If

        'now counts are between -15K and 15K.Need to rescale to actual pressure
        sngPressure /= 15000

        Return CSng(Math.Round(sngPressure))

    End Function
    ''' <summary>
    ''' The inverse of CountsToPressure. With span 3000 and offset 1500, a pressure of 1500 gives
    ''' 1500 * 15000 / 3000 + 1500 = 9000 counts, and results below 0 are clamped to 0 for active
    ''' channels.
    ''' </summary>
    Public Function PressureToCounts(value As Single, aiID As Integer, pressureUnits As PressureUnitsType) As Single
        Dim sngCounts As Single = value

        Dim blnIsActive As Boolean = GlobalAiObj.GetActiveIDs(ValueSelector.PendingValue).Contains(aiID)
        Dim intIndex As Integer = If(blnIsActive, GlobalAiObj.GetAnalogIndexFromID(aiID), -1)


        sngCounts *= 15000
        If blnIsActive Then
            sngCounts /= (GlobalAiObj._span(intIndex).PendingUserValue)
        Else
            sngCounts /= MaxPressureSpan(ValueSelector.PendingValue)
        End If
        'Then Offset the active values 
        If blnIsActive Then sngCounts = Math.Max(sngCounts + GlobalAiObj._offset(intIndex).PendingUserValue, 0)

        Return CSng(Math.Round(sngCounts))
    End Function

    ''' <summary>
    ''' Converts a PSI value into the pressure units chosen in the settings, rounded to a whole
    ''' number.
    ''' </summary>
    Public Function PSIToeShopUnit(PSIValue As Single) As Single
        Return ConvertPressureUnits(PSIValue, PressureUnitsType.PSI, CType(My.Settings.PressureUnits, PressureUnitsType))
    End Function

    Private Function MaxPressureSpan(selector As ValueSelector) As Single
        Return MaxSpan(AiObject.AiType.Pressure, selector)
    End Function

    ''' <summary>
    ''' Returns the largest span among active analog inputs of the given type, read from the live or
    ''' pending values.
    ''' </summary>
    Private Function MaxSpan(aiType As AiObject.AiType, selector As ValueSelector) As Single
        ' Returns 10 without looking at any inputs while there is no connection.
        If Not ConnectionMgr.Current.IsConnected Then Return 10
        Dim fMaxSpan As Single = 0
        Dim zoneIDX As IEnumerable(Of Integer) = GlobalAiObj.GetActiveIndices(selector)
        Select Case selector
            Case ValueSelector.LiveValue
                For Each entry As Integer In zoneIDX
                    If GlobalAiObj._type(entry).UserValue = CInt(aiType) AndAlso fMaxSpan < GlobalAiObj._span(entry).UserValue Then
                        fMaxSpan = GlobalAiObj._span(entry).UserValue
                    End If
                Next
            Case ValueSelector.PendingValue
                For Each entry As Integer In zoneIDX
                    If GlobalAiObj._type(entry).PendingUserValue = CInt(aiType) AndAlso fMaxSpan < GlobalAiObj._span(entry).PendingUserValue Then
                        fMaxSpan = GlobalAiObj._span(entry).PendingUserValue
                    End If
                Next
            Case Else
                Throw New ArgumentException()
        End Select

        ' When no active input of this type has a span, this falls back to 43500 psi expressed in
        ' the current units; in bar that is 43500 * 0.068947576, which rounds to 2999.
        If fMaxSpan = 0 Then Return PSIToeShopUnit(3000 * 14.5)
        Return fMaxSpan
    End Function

    ''' <summary>
    ''' Reads the system state from the PMAC object when one exists; otherwise it asks the device
    ''' server for "p503". A missing server or a failed read returns False.
    ''' </summary>
    Public Function IsSystemHomed() As Boolean
        Dim state As PMAC_Commands.ActiveState
        If _pmac IsNot Nothing Then
            state = _pmac.SystemState
        Else
            If ConnectionMgr.Current.DeviceServer Is Nothing Then Return False
            If Not ConnectionMgr.Current.DeviceServer.GetValue(Of PMAC_Commands.ActiveState)("p503", state) Then Return False
        End If
        ' Any state value of 3 or higher counts as homed.
        Return CInt(state) >= 3
    End Function

#Region "Globals for updating setup/exit"
    ''' <summary>
    ''' An integer committable value that is never added to the update list. Its operators and
    ''' conversion let it be used directly in integer expressions and comparisons, reading
    ''' PendingIoValue, as in "0 To giNumMotorsMinusOne".
    ''' </summary>
    Public Class InternalVar
        Inherits CommittableVar(Of Integer)
        Public Sub New()
            MyBase.New(True)
        End Sub
        'lets not have this so it doesn't get saved to disk
        Protected Overrides Sub AddToUpdateList()
        End Sub

        Protected Overrides Sub RemoveFromUpdateList()
        End Sub

        Public Overrides Function ToString() As String
            Return PendingIoValue.ToString
        End Function
        ''' <summary>
        ''' This widening conversion is what lets giNumMotorsMinusOne serve as a loop bound and
        ''' giNumMotors be compared with plain integers.
        ''' </summary>
        Public Shared Widening Operator CType(ByVal value As InternalVar) As Integer
            Return value.PendingIoValue
        End Operator
        Public Shared Operator +(ByVal lhs As Integer, ByVal rhs As InternalVar) As Integer
            Return CInt(lhs + rhs.PendingIoValue)
        End Operator
        Public Shared Operator +(ByVal lhs As InternalVar, ByVal rhs As Integer) As Integer
            Return CInt(lhs.PendingIoValue + rhs)
        End Operator

        Public Shared Operator -(ByVal lhs As Integer, ByVal rhs As InternalVar) As Integer
            Return CInt(lhs - rhs.PendingIoValue)
        End Operator
        Public Shared Operator -(ByVal lhs As InternalVar, ByVal rhs As Integer) As Integer
            Return CInt(lhs.PendingIoValue - rhs)
        End Operator

        Public Shared Operator *(ByVal lhs As InternalVar, ByVal rhs As Integer) As Double
            Return CInt(lhs.PendingIoValue * rhs)
        End Operator
        Public Shared Operator *(ByVal lhs As Integer, ByVal rhs As InternalVar) As Double
            Return CInt(lhs * rhs.PendingIoValue)
        End Operator

        Public Shared Operator /(ByVal lhs As InternalVar, ByVal rhs As Integer) As Double
            Return lhs.PendingIoValue / rhs
        End Operator

        Public Shared Operator \(ByVal lhs As InternalVar, ByVal rhs As Integer) As Integer
            Return CInt(lhs.PendingIoValue \ rhs)
        End Operator

        Public Shared Operator =(ByVal lhs As InternalVar, ByVal rhs As Integer) As Boolean
            Return (lhs.PendingIoValue = rhs)
        End Operator
        Public Shared Operator =(ByVal lhs As Integer, ByVal rhs As InternalVar) As Boolean
            Return (lhs = rhs.PendingUserValue)
        End Operator

        Public Shared Operator <>(ByVal lhs As InternalVar, ByVal rhs As Integer) As Boolean
            Return (lhs.PendingIoValue <> rhs)
        End Operator
        Public Shared Operator <>(ByVal lhs As Integer, ByVal rhs As InternalVar) As Boolean
            Return (lhs <> rhs.PendingIoValue)
        End Operator

        Public Shared Operator <(ByVal lhs As InternalVar, ByVal rhs As Integer) As Boolean
            Return (lhs.PendingIoValue < rhs)
        End Operator
        Public Shared Operator <(ByVal lhs As Integer, ByVal rhs As InternalVar) As Boolean
            Return (lhs < rhs.PendingIoValue)
        End Operator

        Public Shared Operator >(ByVal lhs As InternalVar, ByVal rhs As Integer) As Boolean
            Return (lhs.PendingIoValue > rhs)
        End Operator
        Public Shared Operator >(ByVal lhs As Integer, ByVal rhs As InternalVar) As Boolean
            Return (lhs > rhs.PendingIoValue)
        End Operator

        Public Shared Operator <=(ByVal lhs As InternalVar, ByVal rhs As Integer) As Boolean
            Return (lhs.PendingIoValue <= rhs)
        End Operator
        Public Shared Operator <=(ByVal lhs As Integer, ByVal rhs As InternalVar) As Boolean
            Return (lhs <= rhs.PendingIoValue)
        End Operator

        Public Shared Operator >=(ByVal lhs As InternalVar, ByVal rhs As Integer) As Boolean
            Return (lhs.PendingIoValue >= rhs)
        End Operator
        Public Shared Operator >=(ByVal lhs As Integer, ByVal rhs As InternalVar) As Boolean
            Return (lhs >= rhs.PendingIoValue)
        End Operator

    End Class
    ''' <summary>
    ''' The motor count. Every write clamps negative values to 0 and updates giNumMotorsMinusOne to
    ''' match, so the two never drift apart.
    ''' </summary>
    Public Class ActuatorCount
        Inherits InternalVar
        Public Sub New()
        End Sub
        Public Property Count As Integer
            Get
                Return PendingUserValue
            End Get
            Set(value As Integer)
                Initialize(value)
                PendingUserValue = value
            End Set
        End Property
        ''' <summary>
        ''' The count is clamped to at least 0, and the minus-one value is initialized from the
        ''' clamped number, so 0 motors gives -1. The alarm purge is given the unclamped value.
        ''' </summary>
        Public Overrides Sub Initialize(value As Integer)
            Dim count As Integer = Math.Max(0, value)
            MyBase.Initialize(count)
            giNumMotorsMinusOne.Initialize(count - 1)
            'Remove any HW alarms related to excess motors
            HardwareAlarmManager.Current.PurgeExcessMotors(value)
        End Sub
        Public overrides Property PendingUserValue As Integer
            Get
                Return MyBase.PendingUserValue
            End Get
            Set(value As Integer)
                ' The early exit compares before clamping, so setting -5 when the value is already
                ' 0 still runs the clamp and rewrites 0 and -1.
                If value = PendingUserValue Then Exit Property
                value = Math.Max(0, value)
                MyBase.PendingUserValue = value
                ' Keeps the minus-one value in step, so a count of 3 makes loops bounded by
                ' giNumMotorsMinusOne run for motors 0, 1 and 2.
                giNumMotorsMinusOne.PendingUserValue = value - 1
            End Set
        End Property
    End Class
    '  You gotta love a property with automatic clamping.
    Public Class MaxActuatorCount
        Inherits InternalVar

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initialize and the pending setter share _Clamp, so no write path can store a value
        ''' outside 0..24.
        ''' </summary>
        Public Overrides Sub Initialize(value As Integer)
            Dim v As Integer = _Clamp(value)
            MyBase.Initialize(v)
        End Sub

        Public Overrides Property PendingUserValue As Integer
            Get
                Return MyBase.PendingUserValue
            End Get
            Set(value As Integer)
                ' Clamping happens before the equality check, so writing 30 when 24 is already
                ' stored is treated as no change.
                value = _Clamp(value)
                If value = PendingUserValue Then Exit Property
                MyBase.PendingUserValue = value
            End Set
        End Property

        Private Function _Clamp(value As Integer) As Integer
            Return Math.Min(24, Math.Max(0, value))
        End Function
    End Class

#End Region
#Region "Utils"

    ''' <summary>
    ''' Both bounds are inclusive and minValue is tested first, so Clamp(5, 0, 3) returns 3 and
    ''' Clamp(-1, 0, 3) returns 0.
    ''' </summary>
    Public Function Clamp(ByVal value As Integer, ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        If value <= minValue Then
            Return minValue
        ElseIf value >= maxValue Then
            Return maxValue
        Else
            Return value
        End If
    End Function


    ''' <summary>
    ''' Asks for the password of a production or setup login and switches gActiveUserGroup only
    ''' after a match. Cancelling the keypad returns False and leaves the current user unchanged.
    ''' When the PasswordRequired setting is off, the group is switched at once. Any other user type
    ''' throws when a password is required.
    ''' </summary>
    Public Function ValidateUserPassword(ByVal userType As CoreEnum.UserTypeEnum, ByVal anchorControl As Control, ByVal passwordControl As INumericInput) As Boolean
        If My.Settings.PasswordRequired Then
            Dim strPwd As String
            Select Case userType

                Case CoreEnum.UserTypeEnum.ProductionUser
                    strPwd = My.Settings.ProductionPwd
                    passwordControl.Prompt = LanguageI18N.I18N_ProductionPwd
                Case CoreEnum.UserTypeEnum.SetupUser
                    strPwd = My.Settings.SetupPwd
                    passwordControl.Prompt = LanguageI18N.I18N_SetupPwd
                Case Else
                    Throw New InvalidOperationException()
            End Select

            ' An entry is accepted if it matches the role's own password, the master password, or
            ' the third fixed entry in this list.
            Dim acceptedPwds = {strPwd, My.Settings.MasterPwd, "<SERVICE_PASSWORD>"}
            Do
                passwordControl.Text = Nothing
                ' The field is cleared before each prompt, so a wrong entry is never shown again;
                ' the loop repeats until a match or a cancel.
                If KeyPadForm.ShowKeypad(passwordControl, anchorControl) <> DialogResult.OK Then Return False
                If acceptedPwds.Contains(passwordControl.Text) Then Exit Do
                MessageBox.Show(LanguageI18N.I18N_WrongPwd, MessageBoxButtons.OK)
            Loop
        End If
        ' Setting the group also updates the displayed user name and the logging user, through the
        ' gActiveUserGroup setter.
        gActiveUserGroup = userType

        Return True
    End Function

    ''' <summary>
    ''' True for class types other than String; IsString is true only for String, because no type
    ''' can derive from it.
    ''' </summary>
    Public Function IsClass(ByVal type As Type) As Boolean
        Return type.IsClass AndAlso Not IsString(type)
    End Function

    Public Function IsString(ByVal type As Type) As Boolean
        Return GetType(String).IsAssignableFrom(type)
    End Function

    ''' <summary>
    ''' Switches the display pressure units and converts every stored pressure value to match: the
    ''' spans of active analog inputs, each motor's pressure profile points, and the cavity pressure
    ''' values of each motor. Selecting the current units again does nothing. The active setup must
    ''' be set, because it is saved at the end.
    ''' </summary>
    Public Sub SetPressureUnits(value As PressureUnitsType)
        If My.Settings.PressureUnits = value Then Exit Sub
        My.Settings.PressureUnits = CInt(value)
        For Each dataIndex In GlobalAiObj.GetActiveIndices(ValueSelector.PendingValue)
            GlobalAiObj._span(dataIndex).ChangeUnits(value)
        Next
        For motorIdx = 0 To giNumMotorsMinusOne
            Dim pressureProfile As PressureProfilePoint() = Controller.PressureProfiles(motorIdx)
            For profileIndex = 0 To pressureProfile.Length - 1
                Dim profilePoint As PressureProfilePoint = pressureProfile(profileIndex)
                profilePoint.Pressure.ChangeUnits(value)
            Next
        Next
        ' Cavity pressures are held in five groups per motor, indices 0 to 4, and every group is
        ' converted.
        For grpIdx As Integer = 0 To 4
            For motorIdx = 0 To giNumMotorsMinusOne
                Controller._ss_cavityPressureValue(grpIdx, motorIdx).ChangeUnits(value)
            Next
        Next
        My.Settings.Save()
        ' The setup is written straight away so that the converted values on disk match the new
        ' units setting.
        gActiveSetup.Save(False)
    End Sub

    ''' <summary>
    ''' Screws are numbered from 1, so screw 1 maps to Inj1 at index 0.
    ''' </summary>
    Public ReadOnly ZeroBasedScrewInjectionSignals As InjectionState() =
        {InjectionState.Inj1, InjectionState.Inj2, InjectionState.Inj3}
    ''' <summary>
    ''' For example, a state of MC Or Inj2 (value 5) returns True for screw 2 and False for screw 1.
    ''' Screw numbers outside 1 to 3 fall outside the array and throw.
    ''' </summary>
    Public Function IsScrewInjecting(screw As Integer, state As InjectionState) As Boolean
        Return state.HasFlag(ZeroBasedScrewInjectionSignals(screw - 1))
    End Function


    ''' <summary>
    ''' Frame 0 is the method that created the stack trace, so frame 1 is its caller. File and line
    ''' are filled only when the trace was captured with file information and symbols are available.
    ''' </summary>
    Public Function CallerInfo(st As Diagnostics.StackTrace) As String
        Dim sf As Diagnostics.StackFrame = st.GetFrames()(1)
        Return String.Format("file = {0}, line = {1}, method = {2}", Path.GetFileName(sf.GetFileName()),
                             sf.GetFileLineNumber(), sf.GetMethod().Name)
    End Function

    ''' <summary>
    ''' Maps a monitor type and band to its plot: Low gives the minus plot, Nominal the base plot
    ''' and High the plus plot. Any other combination throws.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function ToPlotsEnum(ByVal pmMonitorType As PM_MonitorType, ByVal pmPlotType As PM_Plot_Type) As Plots
        Select pmMonitorType
            Case PM_MonitorType.PressureControl
                Select pmPlotType
                    Case PM_Plot_Type.Low
                        Return Plots.PM_PreCntrl_Minus
                    Case PM_Plot_Type.Nominal
                        Return Plots.PM_PreCntrl
                    Case PM_Plot_Type.High
                        Return Plots.PM_PreCntrl_Plus
                    Case Else
                        Throw New Exception("ToMotorParam")
                End Select
            Case PM_MonitorType.PinPosition
                Select pmPlotType
                    Case PM_Plot_Type.Low
                        Return Plots.PM_Pos_Minus
                    Case PM_Plot_Type.Nominal
                        Return Plots.PM_Pos
                    Case PM_Plot_Type.High
                        Return Plots.PM_Pos_Plus
                    Case Else
                        Throw New Exception("ToMotorParam")
                End Select
            Case Else
                Throw New Exception("ToMotorParam")
        End Select

    End Function

    ''' <summary>
    ''' The name of the captured trace that a monitor type checks (see TraceDataStorage).
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function ToPlottingTraceName(ByVal pmMonitorType As PM_MonitorType) As String
        ' Every monitor type other than pressure control, not only pin position, maps to the
        ' position trace.
        If pmMonitorType = PM_MonitorType.PressureControl Then Return "Pressure Profile"
        Return "Position"
    End Function

    ''' <summary>
    ''' Runs only when the controller supports pressure profiling. Answering No opens the analog
    ''' input setup tab. Answering Yes asks a second question, and a Yes there restores the sensor
    ''' calibration from the backup taken before the recipe recall.
    ''' </summary>
    Public Sub CheckIfHWChange(AiBackup As AiObject.AiBackup)

        If Controller.Capabilities.SupportsPressureProfiling(ValueSelector.LiveValue) Then
            Dim result As DialogResult = MessageBox.Show(LanguageI18N.I18N_msgAfterRecallRecipe, MessageBoxButtons.YesNo)
            If result = DialogResult.No Then
                BaseWorkspaceForm.LoadTab("ucAISetup")
            Else
                result = MessageBox.Show("Do you want to keep the pressure sensor calibration", MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then
                    GlobalAiObj.RecallOldCalibration(AiBackup)
                End If
            End If
        End If
    End Sub

#End Region

End Module
