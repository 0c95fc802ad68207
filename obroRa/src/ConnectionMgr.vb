' Connects the application to a controller through a device server, then reads the controller's
' parameters and recipe into a Setup. ConnectionMgr is a lazily created shared instance.
' StartConnection picks and starts a device server on the caller's thread. A background thread
' then runs RunConnectionTask: it connects, reads a block of configuration values, sizes the motor
' counts and calls ReloadRecipe. ReloadRecipe reads the recipe name and motor count, and
' ReadController loads Imm, controller and motor parameters, builds or recalls a Setup, and starts
' the PMAC threads and trace storage. State flags are set along the way, events tell other modules
' about progress, and a shared ManualResetEvent lets a stop request end the worker between steps.
Option Strict On
Option Explicit On

Imports gCursor

Imports Splat
Imports obroRa.Networking
Imports RALBETO.Updater
Imports RALBETO.Framework.Threading
Imports System.Diagnostics

Public Class ConnectionMgr
    Implements IEnableLogger

#Region "    Singleton Implementation"
    ''' <summary>
    ''' Holds the shared instance. Reading Current creates it on first use. Assigning Nothing
    ''' through the setter makes the next read build a fresh one. HasInstance lets callers test for
    ''' an instance without creating it.
    ''' </summary>
    Private Shared _current As ConnectionMgr = Nothing
    Public Shared ReadOnly Property HasInstance As Boolean
        Get
            Return _current IsNot Nothing
        End Get
    End Property
    Public Shared Property Current() As ConnectionMgr
        Get
            ' Creation is lazy, so the constructor's service lookup runs on the first read of
            ' Current.
            If _current Is Nothing Then
                _current = New ConnectionMgr()
            End If
            Return _current
        End Get
        Set(ByVal value As ConnectionMgr)
            _current = value
        End Set
    End Property
#End Region

#Region "     PMAC "
    ''' <summary>
    ''' Declared WithEvents so that PMAC_RecipeChanged at the end of the class receives its
    ''' RecipeChanged event; the property below creates the object on first access.
    ''' </summary>
    Private WithEvents _pmac As PMAC = Nothing
    Public ReadOnly Property PMAC As PMAC
        Get
            If _pmac Is Nothing Then
                _pmac = New PMAC
            End If
            Return _pmac
        End Get
    End Property

    Public ReadOnly Property EnablePolling() As Boolean
        Get
            ' True only after OnConnected has set IsConnected and OnFinished has set
            ' ControllerActive, with no OnDisconnected since; OnDisconnected clears both.
            Return IsConnected And ControllerActive
        End Get
    End Property


#End Region

#Region "   Events "

    Public Event ConnectionStarted As EventHandler
    Public Event Disconnected As EventHandler
    Public Event ConnectionFinished As EventHandler
    Public Event ReadParametersStarted As EventHandler
    Public Event SetupCreated As EventHandler
    Public Event SetupRepaired As EventHandler
    Public Event RecipeChanged As EventHandler

    Private Sub _LogDebug(ByVal msg As String)
    End Sub

    ''' <summary>
    ''' During a full connection this runs twice: once in RunConnectionTask right after the server
    ''' connects, and again in ReloadRecipe after the controller has been read. The event is raised
    ''' before IsConnected is set, so handlers of the first call still see IsConnected as False.
    ''' </summary>
    Private Sub OnConnected(e As EventArgs)
        Try
            _LogDebug("OnConnected, raising ConnectionStarted")

            ' raise the even to notify other modules
            RaiseEvent ConnectionStarted(Me, e)

            _LogDebug("OnConnected, setting IsConnected to True")

            IsConnected = True
        Catch ex As Exception
            DebugItNow(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both flags are cleared before anything else. SuppressDisconnect only silences the
    ''' Disconnected event; it never keeps the flags set.
    ''' </summary>
    Private Sub OnDisconnected(sender As Object, ByVal e As EventArgs)
        Try

            ControllerActive = False
            IsConnected = False
            If Not SuppressDisconnect Then
                _LogDebug("OnDisconnected, raising Disconnected")
                RaiseEvent Disconnected(sender, e)
            End If

        Catch ex As Exception
            DebugItNow(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both thread wrappers call this after their task, even when the task returned early, was
    ''' cancelled or threw. ControllerActive therefore becomes True at the end of every attempt.
    ''' ConnectionFinished is raised before the flag changes.
    ''' </summary>
    Private Sub OnFinished(ByVal e As EventArgs)
        Try
            _LogDebug("OnFinished, raising ConnectionFinished")
            ' raise the even to notify other modules
            RaiseEvent ConnectionFinished(Me, e)

            _LogDebug("OnFinished, setting ControllerActive to True")
            ControllerActive = True
        Catch ex As Exception
            DebugItNow(ex)
        End Try
    End Sub

    Private Sub OnReadParametersStarted(e As EventArgs)
        ' raise the event to notify other modules
        RaiseEvent ReadParametersStarted(Me, e)
    End Sub

    Private Sub OnSetupCreated(e As EventArgs)
        ' raise the even to notify other modules
        RaiseEvent SetupCreated(Me, e)
    End Sub

    Private Sub OnSetupRepaired(e As EventArgs)
        ' raise the even to notify other modules
        RaiseEvent SetupRepaired(Me, e)
    End Sub

#End Region

#Region " DeviceServer - PMac "
    ''' <summary>
    ''' The private setter stops the previous server whenever it is replaced by a different object
    ''' or by Nothing. Assigning the same instance again does nothing.
    ''' </summary>
    Public Property DeviceServer As PMacDeviceServer
        Get
            Return _deviceServer
        End Get

        Private Set(value As PMacDeviceServer)
            If _deviceServer IsNot Nothing AndAlso _deviceServer IsNot value Then
                _deviceServer.StopServer()
            End If
            _deviceServer = value
        End Set
    End Property

    ''' <summary>
    ''' WithEvents is needed for DeviceServer_LostCommunication, which handles this server's
    ''' Disconnect event.
    ''' </summary>
    Private WithEvents _deviceServer As PMacDeviceServer = Nothing

    ''' <summary>
    ''' Reports False whenever no Controller is present.
    ''' </summary>
    Public ReadOnly Property FirmwareIsLocked() As Boolean
        Get
            If Controller IsNot Nothing Then
                Return Controller.FirmwareLocked.IoValue
            End If
            Return False
        End Get
    End Property

    Public Function ControllerName() As String
        If Controller IsNot Nothing Then
            ' Returns the live capability name, or an empty string when no Controller is present.
            Return Controller.Capabilities.Name(ValueSelector.LiveValue)
        End If
        Return ""
    End Function

    Public Function GetFirmwareVersion() As String
        If Controller IsNot Nothing Then
            Return Controller.GetFirmwareVersion()
        End If
        ' Falls back to "1.0.0" when no Controller is present.
        Return "1.0.0"
    End Function

    ''' <summary>
    ''' Compares the two packed integers directly; any embedded value larger than the controller's
    ''' packed value means an update is needed.
    ''' </summary>
    Public Function FirmwareNeedsUpdate(ByVal embeddedFirmwareVersion As Integer) As Boolean
        If Controller IsNot Nothing Then
            Return embeddedFirmwareVersion > Controller.FirmwareVersionPacked
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when either of the first two components from GetFirmareVersion differ, even
    ''' when the embedded version is the older one. This reads Controller directly, so it expects a
    ''' controller to be present.
    ''' </summary>
    Public Function MajorFirmwareUpdate(embeddedFirmwareVersion As Integer) As Boolean
        Dim embeddedFirmwareValues = GetFirmareVersion(embeddedFirmwareVersion)
        Dim fwVersionOnController = GetFirmareVersion(Controller.FirmwareVersionPacked)
        Return (fwVersionOnController(0) <> embeddedFirmwareValues(0)) Or (fwVersionOnController(1) <> embeddedFirmwareValues(1))
    End Function

    ''' <summary>
    ''' Lets other code report a lost connection through the same path the device server's
    ''' Disconnect event uses.
    ''' </summary>
    Public Sub NotifyDisconnected(ByVal sender As Object, ByVal e As EventArgs)
        OnDisconnected(sender, e)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' When True, OnDisconnected still clears IsConnected and ControllerActive, but does not raise
    ''' Disconnected.
    ''' </summary>
    Public Property SuppressDisconnect As Boolean = False

    ''' <summary>
    ''' The Boolean and String properties below have private setters (NeedsWizard excepted). They
    ''' only assign on change and raise no notification, so callers must poll them.
    ''' </summary>
    Private _isConnected As Boolean = False
    Public Property IsConnected As Boolean
        Get
            Return _isConnected
        End Get
        Private Set(ByVal value As Boolean)
            If _isConnected <> value Then
                _isConnected = value
            End If
        End Set
    End Property

    Private _severeFailure As Boolean = False
    Public Property SevereFailure As Boolean
        Get
            Return _severeFailure
        End Get
        Private Set(ByVal value As Boolean)
            _severeFailure = value
        End Set
    End Property

    Private _controllerActive As Boolean = False
    Public Property ControllerActive As Boolean
        Get
            Return _controllerActive
        End Get
        Private Set(ByVal value As Boolean)
            If _controllerActive <> value Then
                _controllerActive = value
            End If
        End Set
    End Property

    Private _needsWizard As Boolean = False
    ''' <summary>
    ''' StartConnection overwrites this on every call from UseLastSetup, so any value set from
    ''' outside lasts only until the next connection attempt.
    ''' </summary>
    Public Property NeedsWizard As Boolean
        Get
            Return _needsWizard
        End Get
        Set(ByVal value As Boolean)
            If _needsWizard <> value Then
                _needsWizard = value
            End If
        End Set
    End Property

    Private _recipeIsDifferent As Boolean = False
    Public Property RecipeIsDifferent As Boolean
        Get
            Return _recipeIsDifferent
        End Get
        Private Set(value As Boolean)
            If _recipeIsDifferent <> value Then
                _recipeIsDifferent = value
            End If
        End Set
    End Property

    Private _recipeIsIncompatible As Boolean = False
    Public Property RecipeIsIncompatible As Boolean
        Get
            Return _recipeIsIncompatible
        End Get
        Private Set(value As Boolean)
            If _recipeIsIncompatible <> value Then
                _recipeIsIncompatible = value
            End If
        End Set
    End Property

    Private _setupName As String = String.Empty
    Public Property SetupName As String
        Get
            Return _setupName
        End Get
        Private Set(value As String)
            If _setupName <> value Then
                _setupName = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Initialised from the saved settings: True when the saved mode is UseDefault, False for any
    ''' other mode.
    ''' </summary>
    Private _useLastSetup As Boolean = My.Settings.ConnectionSelectionMode = ConnectionSelectionMode.UseDefault

    Public Property UseLastSetup As Boolean
        Get
            Return _useLastSetup
        End Get
        Set(ByVal value As Boolean)
            ' Writes and saves the settings only on an actual change. Setting the current value
            ' again leaves the settings untouched.
            If _useLastSetup <> value Then
                _useLastSetup = value
                If value Then
                    My.Settings.ConnectionSelectionMode = ConnectionSelectionMode.UseDefault
                Else
                    My.Settings.ConnectionSelectionMode = ConnectionSelectionMode.AskEveryTime
                End If
                My.Settings.Save()
            End If
        End Set
    End Property

#End Region


#Region "   Public_Routines "

    Public Sub ClearRecipeIsDifferent()
        RecipeIsDifferent = False
    End Sub

    ''' <summary>
    ''' Setting UseLastSetup saves only if the flag changed. The two explicit lines then write and
    ''' save the mode in every case, so UseDefault is persisted even when the flag was already True.
    ''' </summary>
    Public Sub CommitSetup()
        UseLastSetup = True
        My.Settings.ConnectionSelectionMode = ConnectionSelectionMode.UseDefault
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Installing a server here stops any different server held before. Because PrepareServer only
    ''' creates a server when none exists, a custom server installed before connecting is the one
    ''' used.
    ''' </summary>
    Public Sub PrepareCustomServer(customServer As PMacDeviceServer)
        DeviceServer = customServer
    End Sub

    Public Sub PrepareServer()
        If DeviceServer Is Nothing Then
            ' TheRunMode selects the server type. Any mode other than the two handled throws
            ' NotImplementedException, which reaches the caller of StartConnection because this
            ' runs on the caller's thread.
            Select Case TheRunMode
                Case RunMode.LiveController
                    DeviceServer = New PowerPMacDeviceServer()
                    Exit Select
                Case RunMode.NewSimulator
                    DeviceServer = New NetworkDeviceServer()
                    Exit Select
                Case Else
                    Throw New NotImplementedException()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs synchronously on the caller's thread before the worker thread exists. WaitOne(0)
    ''' returns the event's state at once without blocking, so each check is a non-waiting poll for
    ''' a stop request.
    ''' </summary>
    Public Sub LoadConnectionSetup(Optional recipe As String = Nothing)
        If _connectionCancel.WaitOne(0) Then Return ' user clicked on stop to cancel the connection task
        PrepareServer()
        ' Must tell the server to start with the actual recipe name - usually some sub of the current recipe name
        DeviceServer.StartServer(recipe)
        If _connectionCancel.WaitOne(0) Then Return ' user clicked on stop to cancel the connection task
        If _connectionCancel.WaitOne(0) Then Return ' user clicked on stop to cancel the connection task
    End Sub

    ''' <summary>
    ''' NeedsWizard is the inverse of UseLastSetup. With UseLastSetup False and force False, the
    ''' method returns False and starts nothing. With force True it connects anyway, while
    ''' NeedsWizard stays True.
    ''' </summary>
    Public Function StartConnection(Optional recipe As String = Nothing, Optional force As Boolean = False) As Boolean
        NeedsWizard = Not UseLastSetup
        If force OrElse Not NeedsWizard Then
            StartConnectionAsyncTask(recipe)
            Return True
        End If
        Return False
    End Function

    Public Sub StartReloadRecipe()
        StartReloadRecipeAsyncTask()
    End Sub

    ''' <summary>
    ''' Stops data gathering and the trace worker before disconnecting PMAC, then disposes and
    ''' clears the server. Clearing TraceManager makes ReadController create fresh trace storage,
    ''' and clearing the server makes PrepareServer build a new one. IsConnected and
    ''' ControllerActive are not changed here.
    ''' </summary>
    Public Sub Disconnect()
        _LogDebug("Disconnect START")

        PMAC.EndDataGathering()
        If TraceManager IsNot Nothing Then
            TraceManager.StopWorker()
            TraceManager = Nothing
        End If
        PMAC.Disconnect()
        If DeviceServer IsNot Nothing Then
            DeviceServer.Dispose()
            DeviceServer = Nothing
        End If
        _LogDebug("Disconnect END")
    End Sub

    ''' <summary>
    ''' Checks motors 0 through the pending motor count minus one, inclusive; a pending value of 2
    ''' checks motors 0, 1 and 2. The first non-Nothing validation result marks the recipe
    ''' incompatible and ends the loop. RecipeIsDifferent is not recomputed; it keeps the value from
    ''' the last ReadController.
    ''' </summary>
    Public Function CheckCompatibility() As Boolean
        _LogDebug("CheckCompatibility START")
        RecipeIsIncompatible = False

        For i As Integer = 0 To giNumMotorsMinusOne.PendingUserValue
            Dim ret = Controller.ValidateSequenceSteps(i)
            If ret IsNot Nothing Then
                RecipeIsIncompatible = True
                Exit For
            End If
        Next
        _LogDebug("CheckCompatibility END")

        Return (Not RecipeIsDifferent) AndAlso (Not RecipeIsIncompatible)
    End Function

#End Region

    ''' <summary>
    ''' Holds whichever worker thread was started last, connection or reload. The ManualResetEvent
    ''' stays signalled after Set until Reset, so every later WaitOne(0) check in the worker sees
    ''' the stop request.
    ''' </summary>
    Private _connectionTask As System.Threading.Thread = Nothing
    Private _connectionCancel As New Threading.ManualResetEvent(False)

    ''' <summary>
    ''' Shared counters used only to give each new worker thread a distinct name.
    ''' </summary>
    Private Shared _connectionThreadCount As Integer = 0
    Private Shared _reloadRecipeThreadCount As Integer = 0

    Dim _standardActuatorDefinitionsSvc As IStandardActuatorDefinitionsSvc
    ''' <summary>
    ''' Restarted at the start of each ReloadRecipe; its elapsed time appears in the debug log
    ''' lines.
    ''' </summary>
    Private _sw As New Stopwatch()

    ''' <summary>
    ''' Resolves the actuator definitions service from the Splat locator; _CheckMotorResolution
    ''' indexes it by motor index.
    ''' </summary>
    Public Sub New()
        _standardActuatorDefinitionsSvc = Locator.Current.GetService(Of IStandardActuatorDefinitionsSvc)()
    End Sub

    ''' <summary>
    ''' Signals cancel, waits at most one second for the thread, and drops the reference whether or
    ''' not the thread ended. Disconnect runs in every case, even when no task was running.
    ''' </summary>
    Private Sub StopConnectionAsyncTask()
        If _connectionTask IsNot Nothing Then
            _LogDebug("StopConnectionAsyncTask")
            _connectionCancel.Set()
            _connectionTask.Join(1000)
            _connectionTask = Nothing
        End If
        Disconnect()
    End Sub

    ''' <summary>
    ''' Start is called without an argument, so the wrapper receives Nothing for params, which it
    ''' does not use.
    ''' </summary>
    Private Sub StartConnectionAsyncTask(recipe As String)
        LoadConnectionSetup(recipe)
        _connectionTask = New System.Threading.Thread(Sub(p0 As Object) RunConnectionTaskWrapper(CType(p0, Object())))
        _connectionTask.Name = $"Connection thread {_connectionThreadCount}"
        _connectionThreadCount += 1
        ' Reset before Start, so a signal left by an earlier stop does not end the new thread at
        ' its first check.
        _connectionCancel.Reset()
        _LogDebug("StartConnectionAsyncTask")
        _connectionTask.Start()
    End Sub

    ''' <summary>
    ''' Exceptions are logged through DebugItNow rather than rethrown. OnFinished then runs on this
    ''' worker thread, so ConnectionFinished handlers run off the caller's thread.
    ''' </summary>
    Private Sub RunConnectionTaskWrapper(params As Object())
        Try
            RunConnectionTask()
        Catch ex As Exception
            DebugItNow(ex)
        End Try
        OnFinished(New EventArgs)
    End Sub

    ''' <summary>
    ''' NotConnected ends the task quietly. SevereFailure sets the flag and skips the rest. Any
    ''' other result continues with OnConnected, the parameter read and ReloadRecipe.
    ''' </summary>
    Private Sub RunConnectionTask()
        _LogDebug("RunConnectionTask START")
        If _connectionCancel.WaitOne(0) Then Return ' user clicked on stop to cancel the connection task
        Dim connectionTaskStatus = DeviceServer.Connect()

        If connectionTaskStatus = PMacDeviceServer.ConnectionResult.NotConnected Then
            Return ' user clicked on stop to cancel the connection task  
        End If
        If connectionTaskStatus = PMacDeviceServer.ConnectionResult.SevereFailure Then
            SevereFailure = True
            _LogDebug("RunConnectionTask SevereFailure")
        Else
            SevereFailure = False
            If _connectionCancel.WaitOne(0) Then Return ' user clicked on stop to cancel the connection task

            OnConnected(EventArgs.Empty)

            ' The array holds 18 names (upper bound 17). The values come back in the same order
            ' and are dequeued strictly in that order below, so this list and the dequeue sequence
            ' must change together.
            Dim queryParams As String() = New [String](17) {"p423", "p100", "p101", "p102", "p103", "p104", "p105",
                "p106", "p107", "p108", "p109",
                "p110", "p111", "p112", "p113",
                "p114", "p115", "p116"}
            Dim qParamList = New Queue(Of Double)(DeviceServer.GetValue(queryParams))
            Dim _numScrews As Integer
            ' Any reply whose count is not 18 leaves zero screws and leaves every other field
            ' below at its previous value.
            If (qParamList Is Nothing) OrElse
               (qParamList.Count <> queryParams.Length) Then
                _numScrews = 0
            Else
                _numScrews = CInt(qParamList.Dequeue)
                _a_imm_status = CInt(qParamList.Dequeue)
                _a_imm_ready = CInt(qParamList.Dequeue)
                _a_screw_position = CInt(qParamList.Dequeue)

                _max_screws = CInt(qParamList.Dequeue)

                _a_xai = CInt(qParamList.Dequeue)
                _max_xai = CInt(qParamList.Dequeue)
                _a_xdi = CInt(qParamList.Dequeue)
                _max_xdi = CInt(qParamList.Dequeue)
                _max_drives = CInt(qParamList.Dequeue)
                ' A drive count of zero is replaced by 1, so the division that computes motors per
                ' drive can never divide by zero.
                If _max_drives = 0 Then
                    _max_drives = 1
                End If
                _a_drive_input = CInt(qParamList.Dequeue)
                _input_drive_pdos = CInt(qParamList.Dequeue)

                _o_input_motor_pdo = CInt(qParamList.Dequeue)
                _o_drive_status = CInt(qParamList.Dequeue)
                _o_motor_status = CInt(qParamList.Dequeue)
                _o_motor_current = CInt(qParamList.Dequeue)
                _a_hpu_control = CInt(qParamList.Dequeue)
                _a_ao = CInt(qParamList.Dequeue)

                ' Integer division: 8 screws on 4 drives gives 2, and 6 on 4 gives 1. With 12 on 4
                ' the result is 3, which the next test forces back to 1 unless the motor PDO
                ' offset is -1.
                _motors_per_drive = _numScrews \ _max_drives
                If (_motors_per_drive <> 1 And _motors_per_drive <> 2) And _o_input_motor_pdo <> -1 Then
                    _motors_per_drive = 1
                End If
                ' For example, 20 input PDOs, offset 4 and 2 motors per drive give (20 - 4) \ 2 =
                ' 8. When the offset is -1, signals per motor keeps its previous value.
                If _motors_per_drive > 0 And _o_input_motor_pdo <> -1 Then
                    _signals_per_motor = (_input_drive_pdos - _o_input_motor_pdo) \ _motors_per_drive
                End If
                ' A count above 24 is treated as invalid and becomes 0. Motors per drive was
                ' already computed from the unclamped count, so 30 screws on 2 drives still leaves
                ' 15 there.
                If _numScrews > 24 Then
                    _numScrews = 0
                End If
            End If


            ' The maximum is set before ReloadRecipe, which checks the recipe's motor count
            ' against it.
            giMaxMotors.Initialize(_numScrews)
            ReloadRecipe()
        End If
    End Sub

    ''' <summary>
    ''' Reuses _connectionTask and the same cancel event, so StopConnectionAsyncTask also stops a
    ''' reload. No LoadConnectionSetup runs first.
    ''' </summary>
    Private Sub StartReloadRecipeAsyncTask()
        'to get to this point, we MUST already be connected to the device server and be connected to the controller
        _connectionTask = New System.Threading.Thread(Sub(p0 As Object) RunReloadRecipeTaskWrapper(CType(p0, Object())))
        _connectionTask.Name = $"Reload recipe thread {_reloadRecipeThreadCount}"
        _reloadRecipeThreadCount += 1
        _connectionCancel.Reset()
        _LogDebug("StartReloadRecipeAsyncTask")
        _connectionTask.Start()
    End Sub

    ''' <summary>
    ''' Like the connection wrapper, it logs exceptions and always calls OnFinished, which sets
    ''' ControllerActive.
    ''' </summary>
    Private Sub RunReloadRecipeTaskWrapper(params As Object())
        Try
            RunReloadRecipeTask()
        Catch ex As Exception
            DebugItNow(ex)
        End Try
        OnFinished(New EventArgs)
    End Sub


    Private Sub RunReloadRecipeTask()
        _LogDebug("RunReadParametersTask START")
        ReloadRecipe()
    End Sub

    ''' <summary>
    ''' A blank recipe name becomes "Default". The motor count is read from the single value "p424".
    ''' A missing reply or one of the wrong length gives 0 motors. A value above giMaxMotors resets
    ''' both counts to 0: with a maximum of 8, a reading of 10 gives 0, while 6 gives 6.
    ''' </summary>
    Private Sub ReloadRecipe()
        _sw.Restart()
        SetupName = DeviceServer.ReadRecipeName()
        If String.IsNullOrWhiteSpace(SetupName) Then
            SetupName = "Default"
        End If
        Dim p424Read = DeviceServer.GetValue({"p424"})

        If (p424Read Is Nothing) OrElse (p424Read.Length <> 1) Then
            giNumMotors.Initialize(0)
        Else
            Dim maxMotors = CInt(p424Read(0))
            If giMaxMotors < maxMotors Then
                giMaxMotors.Initialize(0)
                maxMotors = 0
            End If
            giNumMotors.Initialize(maxMotors)
        End If

        ' Raised before the controller is read, so listeners learn that the parameter read is
        ' starting.
        OnReadParametersStarted(EventArgs.Empty)

        PMAC.CheckMoldMgrState()

        ' On failure no second OnConnected is raised. After a full connection, the flags from the
        ' first OnConnected stay as they were.
        If Not ReadController() Then
            _sw.Stop()
            Return
        End If
        ' The resolution fix-up runs before OnConnected, so handlers already see the corrected
        ' pending values.
        _CheckMotorResolution()
        OnConnected(EventArgs.Empty)
        LogHost.Log(Me).Debug($"ReloadRecipe: Connected raised and finished, elapsed {_sw.ElapsedMilliseconds} ms")
        _sw.Stop()
    End Sub

    ''' <summary>
    ''' Reads in a fixed order: Imm parameters, controller parameters, device values, AI
    ''' configuration and motor parameters, with cancel checks between them. It returns False on
    ''' cancel, on a missing server or on any exception. Values already read stay in place.
    ''' </summary>
    Private Function ReadController() As Boolean
        Try
            LogHost.Log(Me).Debug($"ReadController: start at elapsed {_sw.ElapsedMilliseconds} ms, , var count = {CommittableVarBase.VarCount}")
            InstantiateClasses()
            Imm.ReadImmParameters()
            If _connectionCancel.WaitOne(0) Then
                Return False
            End If
            Controller.ReadControllerParameters()
            If _connectionCancel.WaitOne(0) Then
                Return False
            End If
            Controller.InitializeDeviceValues()

            GlobalAiObj.LoadAiConfigurationFromController()


            If _connectionCancel.WaitOne(0) Then
                Return False
            End If
            Controller.ReadMotorParameters(0, -1)
            If _connectionCancel.WaitOne(0) Then
                Return False
            End If

            ' Cleared before the setup comparison, which may set it again.
            RecipeIsDifferent = False
            If DeviceServer Is Nothing Then
                _sw.Stop()
                Return False
            End If
            LogHost.Log(Me).Debug($"ReadController: before instantiation of Setup, elapsed {_sw.ElapsedMilliseconds} ms, var count = {CommittableVarBase.VarCount}")
            ' A Setup built from the values just read from the controller.
            Dim newSetup As New Setup(SetupName)
            LogHost.Log(Me).Debug($"ReadController: after instantiation of Setup, elapsed {_sw.ElapsedMilliseconds} ms, var count = {CommittableVarBase.VarCount}")
            ' setup() is a new Setup object which reads the controller params and builds the Properties dictionary.
            ' Do not yet update the current IO values unless there was no old setup for them to be different.
            If Not Setup.Exists(SetupName) Then
                ' No saved setup exists under this name, so the controller's values are saved as a
                ' new file.
                OnSetupCreated(EventArgs.Empty)
                newSetup.Save(False)
            ElseIf Not newSetup.Recall(True) Then
                ' A saved setup exists but failed to recall, so it is rewritten from the
                ' controller's values.
                OnSetupRepaired(EventArgs.Empty)
                ' results of new-setup are already pending user values so just save the damaged file
                CommittableVarBase.ResetPendingUserValues()
                newSetup.Save(False)
            Else
                ' Only an IO change or a non-IO change leads to action. Any other result leaves
                ' the saved setup and the current values alone.
                Select Case CommittableVarBase.HasSetupChanges(newSetup)
                    Case CommittableVarBase.SetupChange.HasIoChange
                        ' In save-to-disk mode the controller's values win and are written at
                        ' once. Otherwise the difference is flagged and left for the wizard.
                        If AutoSave = AutoSaveMode.SaveToDisk Then
                            CommittableVarBase.ResetPendingUserValues()
                            newSetup.Save(False)
                        Else
                            RecipeIsDifferent = True
                            ' do nothing, same as returning False
                            ' the IO values will be updated when the wizard lets the user resolve the differences
                            ' extraction of WTD data in the state machine depends on current IO values matching controller
                        End If
                    Case CommittableVarBase.SetupChange.HasNonIoChange
                        ' Non-IO differences are committed directly, with no prompt and no save.
                        CommittableVarBase.Commit()
                End Select
            End If

            ' While an IO difference is unresolved, the previous active setup stays in place.
            If Not RecipeIsDifferent Then
                gActiveSetup = newSetup
            End If
            ' The saved language index is cast directly to LangIndex.
            RALBETO.Framework.Core.Language.ActiveLanguage = CType(My.Settings.Language, RALBETO.Framework.Core.LangIndex)

            Controller.RepairRecipeValues()
            PMAC.StartThreads()

            ' Trace storage is created only when none exists (Disconnect clears it), and its
            ' worker is started on every successful read.
            If TraceManager Is Nothing Then TraceManager = New TraceDataStorage
            If TraceManager IsNot Nothing Then TraceManager.StartWorker()

            LogHost.Log(Me).Debug($"ReadController: finished, elapsed {_sw.ElapsedMilliseconds} ms, var count = {CommittableVarBase.VarCount}")
            Return True
        Catch ex As Exception
            ' Only the exception message is logged, and the method falls through to return False.
            LogHost.Log(Me).Error($"ReadController, exception = {ex.Message}")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Skipped when there is no controller or no live motor-resolution capability. Otherwise it
    ''' loops over motors 0 through giNumMotorsMinusOne inclusive and skips motors whose index is 0.
    ''' </summary>
    Private Sub _CheckMotorResolution()
        If (Controller Is Nothing) OrElse
           (Not Controller.Capabilities.HasMotorResolution(ValueSelector.LiveValue)) Then
            Return
        End If

        For i As Integer = 0 To giNumMotorsMinusOne

            If Controller._motor_index(i).IoValue = 0 Then
                Continue For
            End If

            ' For example, 1000 counts against a standard of 1024 differ by 24, so the pending
            ' value becomes 1024. 2000 against 1024 differ by 976 and are left alone. A difference
            ' of 0 still rewrites the pending value.
            Dim checkToleranceMm = Math.Abs(Controller._cnts_per_mm(i).IoValue - _standardActuatorDefinitionsSvc(Controller._motor_index(i).IoValue).Resolution)
            If checkToleranceMm >= 90 Then
                ' resolution is uncommonly divergent from expected - do not try to fix it
                Continue For
            End If
            ' just change the pending value and save setup silently (no invalidate). The motor count etc. will not change here
            Controller._cnts_per_mm(i).PendingIoValue = _standardActuatorDefinitionsSvc(Controller._motor_index(i).IoValue).Resolution
        Next
    End Sub

    ''' <summary>
    ''' Routes the server's Disconnect event through OnDisconnected, so the Disconnected event
    ''' carries the server as its sender.
    ''' </summary>
    Private Sub DeviceServer_LostCommunication(sender As Object, e As EventArgs) Handles _deviceServer.Disconnect
        OnDisconnected(sender, e)
    End Sub

    ''' <summary>
    ''' Forwards PMAC's RecipeChanged event with this manager as the sender instead of PMAC.
    ''' </summary>
    Private Sub PMAC_RecipeChanged(sender As Object, e As EventArgs) Handles _pmac.RecipeChanged
        RaiseEvent RecipeChanged(Me, e)
    End Sub


End Class
