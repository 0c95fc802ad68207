' Polls a controller through ConnectionMgr.Current.DeviceServer on a background thread and fills a
' working PolledData snapshot each cycle. At the end of each cycle it copies that snapshot under
' DataLock into the current snapshot, which the public properties clone from. The same loop
' watches mold closed and the start-of-injection counters to start hardware data gathering. It
' then reads each finished trace into a GatheredData object: units are converted, velocity is
' derived and process-monitoring tolerance checks are run. Notifications are not raised on the
' polling thread: they are stored as flags in an _EventData mailbox, and a second thread drains it
' and raises the shared events. StartThreads must run before polling and IO output begin, and
' AbortThreads, also run from the Disconnected handler, stops both.
Imports System.Threading

Public Class PMAC : Implements Splat.IEnableLogger
	''' <summary>
	''' Milliseconds the polling loop waits on the cancel handle between cycles. The same wait is
	''' where a cancel is first noticed.
	''' </summary>
	Private Const PollInterval As Integer = 200
	''' <summary>
	''' All these events are Shared but raised from an instance's event report thread, so handlers
	''' run on that thread, not on the polling thread.
	''' </summary>
	Public Shared Event StartOfInjectionOccurred(injectionTrigger As Globals.InjectionState)
	Public Shared Event SystemStateChanged As EventHandler
	''' <summary>
	''' Carries the alarms returned by one UpdateAlarms call; one instance is queued for each poll
	''' that returned any.
	''' </summary>
	Public Class AlarmsChangedEventArgs : Inherits EventArgs
		Public ReadOnly Alarms As HardwareAlarm()
		Public Sub New(alarms As HardwareAlarm())
			Me.Alarms = alarms
		End Sub
	End Class
	Public Shared Event AlarmsChanged As EventHandler(Of AlarmsChangedEventArgs)
	Public Shared Event DataGatheringFinished()
	Public Shared Event PollCompleted As EventHandler
	Public Shared Event RecipeChanged As EventHandler
	''' <summary>
	''' Mailbox shared by the polling thread, which sets flags through the Raise methods, and the
	''' event report thread, which drains it with Copy. BigSystemPollingThread binds it to the
	''' wake-up signal with Reset.
	''' </summary>
	Private _pollLoopEventData As New _EventData
	''' <summary>
	''' Makes the first SwapData compare the polled state against homing instead of the snapshot's
	''' initial value, so a first poll in any other state raises SystemStateChanged.
	''' </summary>
	Private _firstData As Boolean = True
	''' <summary>
	''' Latch set when OnStartOfInjection accepts a trigger and cleared after the gathered trace is
	''' read, so only one gather start is accepted per collected trace.
	''' </summary>
	Private _dataGatheringStarted As Boolean = False
	''' <summary>
	''' Readers only ever see _currentData. _pollingData is filled by the polling thread and copied
	''' over in SwapData under DataLock, so a reader never sees a half-filled poll.
	''' </summary>
	Private _currentData As New PolledData
	Private _pollingData As New PolledData

	''' <summary>
	''' Guards _currentData. It is public so a caller can hold it across several property reads for
	''' one consistent snapshot; SyncLock is reentrant on the same thread.
	''' </summary>
	Public ReadOnly DataLock As New Object
	''' <summary>
	''' One value per motor, set by _GetProfileOffset. It is replaced only when the controller
	''' returns exactly one value per motor; otherwise the previous list stays.
	''' </summary>
	Public LastProfileOffset As List(Of Double)
	''' <summary>
	''' Replaced as a whole by GetGatheredData once a trace is fully built; ReCalcPMTolAndAlarm
	''' reruns the tolerance checks on it.
	''' </summary>
	Public LastGatheredData As New GatheredData
	''' <summary>
	''' A value of 0 means no trace has been processed yet. _gatherLastCycle holds the previous
	''' trace's cycle number and is used only to log gaps in the cycle count.
	''' </summary>
	Private _gatherSerialNumber As Integer = 0
	Private _gatherLastCycle As Integer = 0
	Public ReadOnly Property PinPositionsMm As Double()
		Get
			SyncLock DataLock
				' Returns a copy, so callers can keep or change the array without racing the next
				' SwapData.
				Return DirectCast(_currentData.PinPositionMm.Clone, Double())
			End SyncLock
		End Get
	End Property
	' position from close,  closed pos is positive +
	Public ReadOnly Property PinPositionsMmFromClosed As Double()
		Get
			SyncLock DataLock
				' Reading PinPositionsMm takes DataLock again, which is allowed on the same
				' thread. It already returns a fresh copy, so the subtraction below never touches
				' _currentData.
				Dim ans As Double() = PinPositionsMm
				' Subtract closed position from pin pos
				If Not (Globals.Controller Is Nothing) Then
					For i As Integer = 0 To ans.Length - 1
						' Example: a polled 12.5 mm with a closed position of 10.0 gives 2.5. The
						' closed positions are indexed in step with the pin array.
						ans(i) -= Globals.Controller._closed_pos(i).IoValue
					Next
				End If
				Return ans
			End SyncLock
		End Get
	End Property
	Public ReadOnly Property Current As Double()
		Get
			SyncLock DataLock
				Return DirectCast(_currentData.Current.Clone, Double())
			End SyncLock
		End Get
	End Property
	Public ReadOnly Property ScrewPositions As Integer()
		Get
			SyncLock DataLock
				' Only the first two screw entries are returned, as a new array.
				Return New Integer() {_currentData.ScrewPositions(0), _currentData.ScrewPositions(1)}
			End SyncLock
		End Get
	End Property
	Public ReadOnly Property ExtraAnalogInputs As Single()
		Get
			SyncLock DataLock
				Return DirectCast(_currentData.ExtraAIs.Clone, Single())
			End SyncLock
		End Get
	End Property
	Public ReadOnly Property XaiIDs As Integer()
		Get
			SyncLock DataLock
				Return DirectCast(_currentData.XaiIDs.Clone, Integer())
			End SyncLock
		End Get
	End Property
	Public ReadOnly Property InjectionStates As Boolean()
		Get
			SyncLock DataLock
				Return DirectCast(_currentData.InjectionSignals.Clone, Boolean())
			End SyncLock
		End Get
	End Property
	Public ReadOnly Property InCycle As Boolean
		Get
			SyncLock DataLock
				' Index 0 is mold closed and indexes 1 to 3 are the injection signals set in the
				' polling loop, so mold closed on its own does not count as in cycle.
				Return _currentData.InjectionSignals.Skip(1).Any(Function(state As Boolean) state)
			End SyncLock
		End Get
	End Property
	Public ReadOnly Property SystemState As PMAC_Commands.ActiveState
		Get
			SyncLock DataLock
				Return _currentData.SystemState
			End SyncLock
		End Get
	End Property

	''' <summary>
	''' Publishes a finished poll. The old and new states are read and the snapshot is copied under
	''' DataLock. The state-change flag is raised only after the lock is released.
	''' </summary>
	Private Sub SwapData()
		Dim oldState As PMAC_Commands.ActiveState
		Dim newState As PMAC_Commands.ActiveState
		SyncLock DataLock
			newState = _pollingData.SystemState
			If _firstData Then
				_firstData = False
				oldState = PMAC_Commands.ActiveState.homing
			Else
				oldState = _currentData.SystemState
			End If
			_currentData.Copy(_pollingData)
		End SyncLock
		If oldState <> newState Then
			_pollLoopEventData.RaiseSystemState()
		End If
	End Sub
	Public ReadOnly Property GatheredXaiIDs As Integer()
		Get
			' Returns an empty array until StartDataGathering has built a list. Otherwise it
			' returns a copy of the IDs that list gathers, which come from the polling snapshot at
			' gather start and can differ from XaiIDs.
			Return If(_gatherList Is Nothing, New Integer() {}, DirectCast(_gatherList.XaiIDs.Clone, Integer()))
		End Get
	End Property

	Private _systemInitialized As PMAC_Commands.SystemInitialization = PMAC_Commands.SystemInitialization.NotInitialized
	''' <summary>
	''' Set only by the polling loop from its polled initialization value; it stays NotInitialized
	''' until a cycle reaches that read.
	''' </summary>
	Public Property SystemInitialized As PMAC_Commands.SystemInitialization
		Get
			Return _systemInitialized
		End Get
		Private Set(value As PMAC_Commands.SystemInitialization)
			_systemInitialized = value
		End Set
	End Property

	Public Sub Disconnect()
		' Does nothing when no device server exists.
		If ConnectionMgr.Current.DeviceServer IsNot Nothing Then
			ConnectionMgr.Current.DeviceServer.Close()
		End If
	End Sub

	Public Function SaveChanges() As Boolean
		Try
			' Only sets the pending value on DoFsave. True means that assignment did not throw.
			Globals.Controller.DoFsave.PendingIoValue = True
			Return True
		Catch ex As Exception
			DebugItNow(ex)
			Return False
		End Try
	End Function

	''' <summary>
	''' Rebuilt at each gather start. GetGatheredData and CopyToGatheredData pass it back to the
	''' server to locate each signal's samples.
	''' </summary>
	Private _gatherList As PMacDeviceServer.GatherDataList = Nothing
	''' <summary>
	''' Set by the polling loop when the recipe load counter changes, and every cycle is skipped
	''' while it is True. Nothing in this class clears it, so polling resumes only after other code
	''' sets it back to False.
	''' </summary>
	Public Recipe_change As Boolean = False

	''' <summary>
	''' Builds a new gather list from _pollingData.XaiIDs each time, so a change of analog inputs
	''' takes effect at the next gather start. It returns quietly when there is no server.
	''' </summary>
	Private Sub StartDataGathering()
		If ConnectionMgr.Current.DeviceServer Is Nothing Then
			Return
		End If
		_gatherList = ConnectionMgr.Current.DeviceServer.BuildGatherList(_pollingData.XaiIDs)
		ConnectionMgr.Current.DeviceServer.StartGathering(_gatherList)
	End Sub

	Public Sub EndDataGathering()
	End Sub

	''' <summary>
	''' Reads one completed hardware trace into a new GatheredData. The steps are: cycle number;
	''' start-of-injection channels; per-motor position, pressure, screw inputs, following error,
	''' derived velocity and scaled current; then extra analog inputs in the user's pressure units.
	''' It then refreshes profile offsets and runs tolerance checks, tracks cycle numbering,
	''' publishes LastGatheredData and flags DataGatheringFinished. An exception before publishing
	''' keeps the previous LastGatheredData and flags nothing.
	''' </summary>
	Private Sub GetGatheredData()
		Dim sample As Integer
		Dim samples As Double()
		Dim gatherSample As GatherDataSample
		Dim data As GatheredData
		Dim cycleCount As Integer
		Try
			gatherSample = ConnectionMgr.Current.DeviceServer.CollectGatherData()
			If gatherSample Is Nothing Then
				Return
			End If
			data = New GatheredData
			' A failed read leaves CycleNumber at 0, which the sequence check below logs as a gap.
			' The log adds 1 to the serial number because it is only incremented later in this
			' method.
			If ConnectionMgr.Current.DeviceServer.GetValue(Of Integer)("p8160", cycleCount) Then
				data.CycleNumber = cycleCount
			Else
				Splat.LogHost.Log(Me).Debug(String.Format("p_cycle_count poll returned bad response on gather serial # {0}", _gatherSerialNumber + 1))
			End If
			data.iNumSamples = gatherSample.Samples
			Dim lastSample As Integer = data.iNumSamples - 1
			data.mSampleTime = Globals.Controller._GatherRate.UserValue
			' A zero gather rate falls back to the same sample time that GatheredData starts with.
			If data.mSampleTime = 0 Then
				data.mSampleTime = 0.0326
			End If
			' Channel 0 is always copied. A single non-zero sample marks the trace as containing
			' injection 1. Channel 1 is read only when injection 2 is enabled, and SOI3 is not
			' filled here.
			CopyToGatheredData(gatherSample, data.SOI1, GatherVariableType.StartOfInjection, 0)
			If DidSoiInject(data.SOI1) Then
				data.InjectionSignals = data.InjectionSignals Or Globals.InjectionState.Inj1
			End If
			If Globals.Controller.inj_2_enabled.IoValue Then
				CopyToGatheredData(gatherSample, data.SOI2, GatherVariableType.StartOfInjection, 1)
				If DidSoiInject(data.SOI2) Then
					data.InjectionSignals = data.InjectionSignals Or Globals.InjectionState.Inj2
				End If
			End If
			' giNumMotorsMinusOne is the highest motor index, so the loop covers every motor.
			For motor As Integer = 0 To CInt(giNumMotorsMinusOne)
				data.NumGatheredSamples(motor) = data.iNumSamples
				CopyToGatheredData(gatherSample, motor, data.ActualPosition, GatherVariableType.Position, motor)
				CopyToGatheredData(gatherSample, motor, data.ActualPressure, GatherVariableType.Pressure, motor)
				' The screw analog inputs use fixed signal indexes 0 and 1, so every motor's row
				' receives the same screw samples.
				If Imm._ScrewData(0).AnalogInputInstalled.IoValue Then
					CopyToGatheredData(gatherSample, motor, data.ScrewPosition1, GatherVariableType.AnalogInput, 0)
				End If
				If Imm._ScrewData(1).AnalogInputInstalled.IoValue Then
					CopyToGatheredData(gatherSample, motor, data.ScrewPosition2, GatherVariableType.AnalogInput, 1)
				End If
				CopyToGatheredData(gatherSample, motor, data.FollowingError, GatherVariableType.FollowingError, motor)
				' Velocity is the backward difference of position divided by the sample increment,
				' with sample 0 set to 0. Example: positions 1.00 then 1.05 with an increment of
				' 0.5 give 0.1 at sample 1.
				If data.ActualPosition.Contents(motor).Count > 0 Then
					data.ActualVelocity.Item(motor, 0) = 0
					For sample = 1 To gatherSample.Samples - 1
						data.ActualVelocity.Item(motor, sample) = (data.ActualPosition.Item(motor, sample) - data.ActualPosition.Item(motor, sample - 1)) / PlotHelper.GetSampleIncrement()
					Next
				End If
				If Globals.Controller.Capabilities.HasCurrent Then
					samples = ConnectionMgr.Current.DeviceServer.GetGatherSamples(_gatherList, gatherSample, GatherVariableType.Current, motor)
					If samples IsNot Nothing AndAlso samples.Count > 0 Then
						For sample = 0 To gatherSample.Samples - 1
							' Raw current is scaled by 0.01, the same factor the live poll uses;
							' for example, 250 becomes 2.5.
							data.MotorCurrent.Item(motor, sample) = samples(sample) * 0.01
						Next
					End If
				End If
			Next
			For aiIndex As Integer = 0 To _gatherList.XaiIDs.Length - 1
				' aiPos turns the 1-based input ID into an index into the global offset and span
				' tables, while rows follow the gather list order. Example: IDs {3, 5} fill rows 0
				' and 1 with calibration entries 2 and 4.
				Dim aiPos As Integer = _gatherList.XaiIDs(aiIndex) - 1
				samples = ConnectionMgr.Current.DeviceServer.GetGatherSamples(_gatherList, gatherSample, GatherVariableType.ExtraAnalogInput, aiIndex)
				If samples IsNot Nothing Then
					' Each raw count is converted with that input's offset and span over a fixed
					' 15000 PSI range, into the unit chosen in the user settings.
					Dim conversion As New Globals.PressureConversion(Globals.GlobalAiObj._offset(aiPos).IoValue, Globals.GlobalAiObj._span(aiPos).IoValue, 15000, Globals.PressureUnitsType.PSI)
					For sample = 0 To lastSample
						data.ActualExtraAi.Item(aiIndex, sample) = Globals.ConvertPressureUnits(CSng(samples(sample)), Globals.PressureUnitsType.RawCounts, CType(My.Settings.PressureUnits, Globals.PressureUnitsType), conversion)
					Next
				End If
			Next
			_GetProfileOffset()
			' Checks run only when a master trace capture exists. For each motor, pressure control
			' takes precedence, and pin position is checked only when pressure control is not
			' monitored with a master trace. True also writes the RMS file.
			If Globals.Controller.UseProcessMonitoring.PendingUserValue AndAlso Not IsNothing(PmShare.GetTraceMasterPlottingCapture()) Then
				For motor As Integer = 0 To CInt(giNumMotorsMinusOne)
					If PmShare.MonitorIsEnabled(motor, RALBETO.Framework.Core.PM_MotorParam.PressureControl) AndAlso Not IsNothing(PmShare.MasterTrace(motor, RALBETO.Framework.Core.PM_MonitorType.PressureControl)) Then
						CalcPMTolForPressureControl(motor, data, True)
					ElseIf PmShare.MonitorIsEnabled(motor, RALBETO.Framework.Core.PM_MotorParam.PinPosition) AndAlso Not IsNothing(PmShare.MasterTrace(motor, RALBETO.Framework.Core.PM_MonitorType.PinPosition)) Then
						CalcPMTolForPinPosition(motor, data, True)
					End If
				Next
			End If
			' The first trace only seeds the counters. A later trace is logged when its cycle
			' number is not the previous one plus 1, except for a cycle number of 1. Example:
			' previous 41 and received 43 is logged; received 1 is not.
			If _gatherSerialNumber = 0 Then
				_gatherSerialNumber = 1
				_gatherLastCycle = data.CycleNumber
			Else
				_gatherSerialNumber += 1
				If _gatherLastCycle + 1 <> data.CycleNumber AndAlso Not data.CycleNumber = 1 Then
					Splat.LogHost.Log(Me).Debug(String.Format("Gather cycle error expected{0}, got {1}", _gatherLastCycle + 1, data.CycleNumber))
				End If
				_gatherLastCycle = data.CycleNumber
			End If
			LastGatheredData = data
			If Globals.Controller.AutoPreloadOnClose.PendingUserValue Then
				' Positions are re-read only when CommittableVarBase reports no pending user
				' changes.
				If Not CommittableVarBase.HasUserChanges() Then
					Globals.Controller.ReadPositionUpdate()
				End If
			End If
			' Flagged after LastGatheredData is assigned, so DataGatheringFinished handlers see
			' the new trace.
			_pollLoopEventData.RaiseDataGathering()
		Catch ex As Exception
			Splat.LogHost.Log(Me).Error("Error on Controller::GetGatheredData: " & ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Reruns the same per-motor check selection as GetGatheredData on the last trace, without
	''' writing RMS files. It returns early when there is no trace or process monitoring is off, and
	''' unlike GetGatheredData it does not require a master trace capture.
	''' </summary>
	Public Sub ReCalcPMTolAndAlarm()
		If LastGatheredData Is Nothing Then
			Return
		End If
		If Not Globals.Controller.UseProcessMonitoring.PendingUserValue Then
			Return
		End If
		For motor As Integer = 0 To CInt(giNumMotorsMinusOne)
			If PmShare.MonitorIsEnabled(motor, RALBETO.Framework.Core.PM_MotorParam.PressureControl) AndAlso Not IsNothing(PmShare.MasterTrace(motor, RALBETO.Framework.Core.PM_MonitorType.PressureControl)) Then
				CalcPMTolForPressureControl(motor, LastGatheredData, False)
			ElseIf PmShare.MonitorIsEnabled(motor, RALBETO.Framework.Core.PM_MotorParam.PinPosition) AndAlso Not IsNothing(PmShare.MasterTrace(motor, RALBETO.Framework.Core.PM_MonitorType.PinPosition)) Then
				CalcPMTolForPinPosition(motor, LastGatheredData, False)
			End If
		Next
	End Sub

	''' <summary>
	''' Does nothing for a disabled motor. Otherwise it converts the gathered positions to distances
	''' from the closed position and runs the tolerance check with no time offset. It stores the
	''' error series on the trace and adds a PinPositionOOT alarm when any are returned. Example: a
	''' position of 12 with a closed position of 10 gives 2.
	''' </summary>
	Private Sub CalcPMTolForPinPosition(MotorIndex As Integer, GatheredDataValue As GatheredData, writeRms As Boolean)
		Dim startTime As DateTime = DateTime.Now
		If Globals.Controller._enabled(MotorIndex).PendingIoValue AndAlso PmShare.MonitorIsEnabled(MotorIndex, RALBETO.Framework.Core.PM_MotorParam.PinPosition) AndAlso PmShare.MasterTrace(MotorIndex, RALBETO.Framework.Core.PM_MonitorType.PinPosition) IsNot Nothing Then
			Dim positions(0) As Double
			' Subtracts the closed position's UserValue, whereas PinPositionsMmFromClosed
			' subtracts IoValue.
			positions = GatheredDataValue.ActualPosition.Contents(MotorIndex).Select(Function(c As Double) c - Globals.Controller._closed_pos(MotorIndex).UserValue).ToArray()
			Dim errors As List(Of RALBETO.Framework.Core.ITimeSeries) = PmShare.RunToleranceCheck(MotorIndex, RALBETO.Framework.Core.PM_MonitorType.PinPosition, 0, positions, PlotHelper.GetSampleIncrement())
			If writeRms Then
				' errors.Any() runs before the Nothing check below, so RunToleranceCheck has to
				' return a list whenever writeRms is True.
				PmShare.SaveToRmsFile(MotorIndex, RALBETO.Framework.Core.PM_MonitorType.PinPosition, positions, GatheredDataValue.CycleNumber, PlotHelper.GetSampleIncrement(), startTime, errors.Any())
			End If
			GatheredDataValue.PMPinPositionTol(MotorIndex) = errors
			If errors IsNot Nothing Then
				If errors.Count > 0 Then
					gActiveSetup.ProcessMonitoring.AddError(HardwareAlarm.AlarmType.PinPositionOOT, MotorIndex)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Takes the pressure trace from ActualExtraAi row MotorIndex, so that motor's input has to sit
	''' at the same position in the gather list. The trace is checked against the master trace
	''' shifted by the profile's OffsetElapsedTime, and a PressureControlOOT alarm is added on
	''' errors.
	''' </summary>
	Private Sub CalcPMTolForPressureControl(MotorIndex As Integer, GatheredDataValue As GatheredData, writeRms As Boolean)
		Dim startTime As DateTime = DateTime.Now
		If Globals.Controller._enabled(MotorIndex).PendingIoValue AndAlso PmShare.MonitorIsEnabled(MotorIndex, RALBETO.Framework.Core.PM_MotorParam.PressureControl) Then
			Dim pressures As Double() = GatheredDataValue.ActualExtraAi.Contents(MotorIndex).ToArray()
			Dim offset As Single = PressureProfileCollection.GetProfile(MotorIndex, True).OffsetElapsedTime
			Dim errors As List(Of RALBETO.Framework.Core.ITimeSeries) = PmShare.RunToleranceCheck(MotorIndex, RALBETO.Framework.Core.PM_MonitorType.PressureControl, offset, pressures, PlotHelper.GetSampleIncrement())
			If writeRms Then
				PmShare.SaveToRmsFile(MotorIndex, RALBETO.Framework.Core.PM_MonitorType.PressureControl, pressures, GatheredDataValue.CycleNumber, PlotHelper.GetSampleIncrement(), startTime, errors.Any())
			End If
			GatheredDataValue.PMPressureControlTol(MotorIndex) = errors
			If errors IsNot Nothing Then
				If errors.Count > 0 Then
					gActiveSetup.ProcessMonitoring.AddError(HardwareAlarm.AlarmType.PressureControlOOT, MotorIndex)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Appends instead of replacing, so dest is expected to be a fresh list. A missing or empty
	''' sample array leaves it unchanged.
	''' </summary>
	Private Sub CopyToGatheredData(gatherSample As GatherDataSample, dest As List(Of Double), signalType As GatherVariableType, signalIndex As Integer)
		Dim samples As Double() = ConnectionMgr.Current.DeviceServer.GetGatherSamples(_gatherList, gatherSample, signalType, signalIndex)
		If samples IsNot Nothing AndAlso samples.Count > 0 Then
			dest.AddRange(samples)
		End If
	End Sub

	''' <summary>
	''' For pin type 3, positions are stored as closed position minus sample; every other signal and
	''' pin type is copied as read. Example: closed 10 and sample 7 give 3.
	''' </summary>
	Private Sub CopyToGatheredData(gatherSample As GatherDataSample, iMotor As Integer, dest As RALBETO.Framework.Core.TwoDContainer(Of Double), signalType As GatherVariableType, signalIndex As Integer)
		Dim samples As Double() = ConnectionMgr.Current.DeviceServer.GetGatherSamples(_gatherList, gatherSample, signalType, signalIndex)
		If samples IsNot Nothing AndAlso samples.Count > 0 Then
			For i As Integer = 0 To samples.Count - 1
				If signalType = GatherVariableType.Position And Globals.Controller._PinType(iMotor).PendingUserValue = 3 Then
					dest.Item(iMotor, i) = Globals.Controller._closed_pos(iMotor).PendingUserValue - samples(i)
				Else
					dest.Item(iMotor, i) = samples(i)
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' True when any sample is non-zero; an empty list gives False.
	''' </summary>
	Private Function DidSoiInject(soi As List(Of Double)) As Boolean
		Return soi.Any(Function(x As Double) x <> 0)
	End Function

	Private _connectionMgr_placeholder As Boolean
	''' <summary>
	''' Held only to receive Disconnected. StartThreads sets it, and AbortThreads sets it to
	''' Nothing, which also unhooks the handler.
	''' </summary>
	Private WithEvents _connectionMgr As ConnectionMgr = Nothing
	''' <summary>
	''' Serializes AbortThreads calls.
	''' </summary>
	Private _abortLock As New Object

	Private _moldMgrState As Globals.FeatureState = Globals.FeatureState.NotPresent
	Public Property MoldMgrState As Globals.FeatureState
		Get
			Return _moldMgrState
		End Get
		Set(value As Globals.FeatureState)
			' The cached value changes only when the server accepts the new state; a rejected set
			' keeps the old value and raises no error.
			If _moldMgrState = value Then
				' No Change needed
			ElseIf ConnectionMgr.Current.DeviceServer.SetMoldMgrState(value) Then
				_moldMgrState = value
			Else
				' Set failed, probably firmware does not support it
			End If
		End Set
	End Property
	Public Sub CheckMoldMgrState()
		' The getter returns this cached value, and this call refreshes it from the server. The
		' new recipe manager is used when the state is Enabled or frmSplashScreen.RFS is set.
		_moldMgrState = ConnectionMgr.Current.DeviceServer.GetMoldMgrState()
		RALBETO.Framework.Core.UI.UserFunction.UseNewRecipeManager = frmSplashScreen.RFS OrElse _moldMgrState = Globals.FeatureState.Enabled
	End Sub
	''' <summary>
	''' Refresh SetupData because it doesn't work and maybe wrong. 
	''' </summary>
	''' <remarks></remarks>
	Public Sub RefreshSetup()
		' A save can come after the device server has gone: the flag StopServer clears last triggers
		' one. Its error box would hold the commit lock on a foreground thread (no exit, no commits).
		Dim server = ConnectionMgr.Current.DeviceServer
		' Uses the server captured once above, so the Nothing check and the call act on the same
		' instance.
		If MoldMgrState = Globals.FeatureState.Enabled AndAlso server IsNot Nothing Then
			server.RefreshSetup()
		End If
	End Sub
	''' <summary>
	''' Used only to number event report thread names across restarts.
	''' </summary>
	Private Shared _eventReportThreadCount As Integer = 0
	''' <summary>
	''' Caches, per variable type, the TriggerSave property or Nothing when the type has none, so
	''' the reflection lookup runs once per type.
	''' </summary>
	Private Shared _triggerSaveLookup As New Dictionary(Of Type, Reflection.PropertyInfo)
	''' <summary>
	''' Installed by StartThreads as the delayed updater's procedure. It queues each variable's set
	''' command by update class, sends them all, then requests a hardware save if any TriggerSave
	''' property returned True. Types without that property never trigger a save.
	''' </summary>
	Private Shared Sub OutputIO(ByVal variables As CommittableVarBase())
		Dim helper As New OutputHelper
		Dim hasSaveTrigger As Boolean = False
		For Each var As CommittableVarBase In variables
			helper.Add(var)
			Dim t As Type = var.GetType
			If Not _triggerSaveLookup.ContainsKey(t) Then
				_triggerSaveLookup.Add(t, t.GetProperty("TriggerSave"))
			End If
			If _triggerSaveLookup(t) IsNot Nothing Then
				If CBool(_triggerSaveLookup(t).GetValue(var, New Object() {})) Then
					hasSaveTrigger = True
				End If
			End If
		Next
		helper.OutputCommands()
		If hasSaveTrigger Then
			RequestHardwareSave()
		End If
	End Sub

	''' <summary>
	''' Refused while a gather is in progress. Otherwise mold closed is accepted when gathering
	''' starts on mold close, and any screw trigger is accepted when it does not. Either way,
	''' process-monitoring errors are cleared and StartOfInjectionOccurred is flagged. Example: with
	''' start_gather_on_mc False, Inj1 returns True and sets the latch, and a later MC returns
	''' False.
	''' </summary>
	Private Function OnStartOfInjection(inj As Globals.InjectionState) As Boolean
		Dim result As Boolean
		If _dataGatheringStarted Then
			result = False
		ElseIf (inj.HasFlag(Globals.InjectionState.MC) AndAlso Globals.Controller.start_gather_on_mc.IoValue) OrElse ((inj And Globals.InjectionState.AnyScrew) <> 0 AndAlso Not Globals.Controller.start_gather_on_mc.IoValue) Then
			result = True
			_dataGatheringStarted = True
		Else
			result = False
		End If
		gActiveSetup.ProcessMonitoring.RemoveAllError()
		_pollLoopEventData.RaiseStartOfInjection(inj)
		Return result
	End Function

	''' <summary>
	''' Joins the ProcessName values with spaces, in order, so one GetValue round trip reads them
	''' all. An empty sequence gives an empty string.
	''' </summary>
	Private Function BuildMultipleQuery(variables As IEnumerable(Of CommittableVarBase)) As String
		Dim names(variables.Count - 1) As String
		For i As Integer = 0 To names.Length - 1
			names(i) = variables.ElementAtOrDefault(i).ProcessName
		Next
		Return String.Join(" ", names)
	End Function

	''' <summary>
	''' Body of the polling thread. It starts the event report thread, builds the fixed queries,
	''' starts a gather and collects any waiting trace, then loops every PollInterval until cancel
	''' is set. Each cycle reads, in order: bitmasks, alarm fields, system state, injection
	''' triggers, gathered data, alarms, init and HMI flags, pin and screw positions, extra inputs,
	''' current and motor counters. A failed or mismatched read jumps to PollSkipped and skips
	''' SwapData, so readers keep the last full poll.
	''' </summary>
	Private Sub BigSystemPollingThread()
		Dim polledValue As Integer
		' Start one thread for reporting polled results
		Dim events(1) As AutoResetEvent
		' events(0) wakes the report thread to drain the mailbox, and events(1) tells it to stop.
		' WaitAny returns the lowest signaled index, so pending reports are handled before the
		' stop.
		events(0) = New AutoResetEvent(False)
		events(1) = New AutoResetEvent(False)
		' Binds the mailbox to events(0) and clears any leftovers from a previous run before the
		' report thread starts.
		_pollLoopEventData.Reset(events(0))
		Dim eventThread As New Threading.Thread(AddressOf _EventReportThread)
		eventThread.Name = String.Format("EventReportThread {0}", _eventReportThreadCount)
		_eventReportThreadCount += 1
		eventThread.Start(events)

		' Handle bitmasks as part of polling
		Dim bitmasks As Bitmask.BitmaskIoVar() = {Globals.Controller.bf_from_firmware, Globals.Controller.bf_imm_shared}
		Dim buildBitmaskQuery As String = BuildMultipleQuery(bitmasks)

		' Handle alarms as part of polling
		Dim alarmHandler As OneAlarmManyMotorsBitField() = {
			New OneAlarmManyMotorsBitField("p20", HardwareAlarm.AlarmType.NozzleFailedRecovery),
			New OneAlarmManyMotorsBitField("p18", HardwareAlarm.AlarmType.NozzleIncompleteSequence),
			New OneAlarmManyMotorsBitField("p19", HardwareAlarm.AlarmType.NozzleOpenedAtEnd),
			New OneAlarmManyMotorsBitField("p21", HardwareAlarm.AlarmType.NozzleSuccessfulRecovery),
			New OneAlarmManyMotorsBitField("p145", HardwareAlarm.AlarmType.NozzleSoftLimit)}
		' Concatenates the addresses without a separator, unlike BuildMultipleQuery. The reply
		' must hold one value per handler, in this order.
		Dim buildAlarmQuery As String = (Function(alarmList As OneAlarmManyMotorsBitField()) As String
											 Dim query As String = String.Empty
											 For Each alarm As OneAlarmManyMotorsBitField In alarmList
												 query &= alarm.Address
											 Next
											 Return query
										 End Function)(alarmHandler)

		' Edge detector: only a change of mold closed from False to True can start a gather.
		Dim previousMoldClosed As Boolean = False
		' Last seen values of the three start-of-injection counters, where index i matches
		' countersAndRecipe(i). The first successful counter read overwrites them, so startup
		' values never trigger.
		Dim lastBitmaskValue As Integer() = Enumerable.Repeat(-1, 3).ToArray()
		Dim countersSeeded As Boolean = False

		Dim [handles](0) As Threading.WaitHandle
		' Only the cancel event is waited on, so WaitAny returns 0 on cancel and WaitTimeout after
		' each interval, which keeps the loop running.
		[handles](0) = _bigSystemPollingThreadCancel
		Dim index As Integer
		Dim results() As Double
		Dim allowReport As Boolean = True
		Dim needHealStateReport As Boolean = True
		' Read as part of the batched counter query; its Initialize override flags a reload when
		' the value changes after the first read.
		Dim recipeLoadCounter As New _RecipeLoadCounter With {.ProcessName = "p118"}
		' The first three entries must stay the counters for screws 1 to 3, because the trigger
		' loop indexes them by position.
		Dim countersAndRecipe As IoVar(Of Integer)() = {
			Controller.SOI1Coutner, Controller.SOI2Coutner, Controller.SOI3Coutner,
			Controller.TurnedOnCounter,
			Controller.MoldClampCounter,
			recipeLoadCounter, Controller.RecipeLoadCondition}
		Dim gatherTracker As New DataGatherChangeTracker
		' Resize runs first so the initial gather list is built from the resized snapshot, and
		' Reset then records the settings that list was built with.
		_pollingData.Resize()
		StartDataGathering()
		gatherTracker.Reset()
		' Without a server the thread ends at once, but it still signals the report thread to
		' exit.
		If ConnectionMgr.Current.DeviceServer Is Nothing Then
			events(1).Set()
			Return
		End If
		' A trace that finished before this thread started is collected and acknowledged now.
		If ConnectionMgr.Current.DeviceServer.IsGatherDataAvailable Then
			GetGatheredData()
			ConnectionMgr.Current.DeviceServer.ClearGatherDataAvailable()
		End If

		_GetProfileOffset()
		_LogDebug("Polling thread starting")
		While WaitHandle.WaitAny([handles], PollInterval) <> 0
			Try
				' While a recipe change is pending the whole cycle is skipped, including SwapData.
				If Recipe_change = True Then
					GoTo PollSkipped
				End If

				' A True from Resize is latched by the tracker, forcing a rebuild after the next
				' trace even if later cycles return False.
				gatherTracker.NeedRebuild = _pollingData.Resize
				If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
					Exit While
				End If

				If Not ConnectionMgr.HasInstance OrElse Not ConnectionMgr.Current.EnablePolling Then
					' Some connections use locks that are disabled when polling is disabled
					GoTo PollSkipped
				End If

				If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
					Exit While
				End If
				If ConnectionMgr.Current.DeviceServer Is Nothing Then
					GoTo PollSkipped
				End If
				results = ConnectionMgr.Current.DeviceServer.GetValue(buildBitmaskQuery)
				' A missing or short answer skips the cycle rather than giving the bitmasks
				' misaligned values.
				If results Is Nothing OrElse results.Length <> bitmasks.Length Then
					GoTo PollSkipped
				End If
				For index = 0 To bitmasks.Length - 1
					bitmasks(index).Initialize(CLng(results(index)))
				Next

				' Process alarm bit fields
				If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
					Exit While
				End If
				If ConnectionMgr.Current.DeviceServer Is Nothing Then
					GoTo PollSkipped
				End If
				results = ConnectionMgr.Current.DeviceServer.GetValue(buildAlarmQuery)
				If results Is Nothing OrElse results.Length <> alarmHandler.Length Then
					GoTo PollSkipped
				End If
				For index = 0 To alarmHandler.Length - 1
					' Each handler compares the value with its previous mask and updates alarms
					' only for motors whose bit changed.
					alarmHandler(index).SetValue(results(index))
				Next

				' Get pmac system state:
				If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
					Exit While
				End If
				If ConnectionMgr.Current.DeviceServer Is Nothing Then
					GoTo PollSkipped
				End If
				If Not ConnectionMgr.Current.DeviceServer.GetValue(Of Integer)("p503", polledValue) Then
					GoTo PollSkipped
				End If
				_pollingData.SystemState = CType(polledValue, PMAC_Commands.ActiveState)

				' See if the cycle start conditions have been met:
				_pollingData.InjectionSignals(0) = Controller.mold_closed_PT.IoValue
				If Not previousMoldClosed = _pollingData.InjectionSignals(0) Then
					previousMoldClosed = _pollingData.InjectionSignals(0)
					If previousMoldClosed Then
						If Controller.start_gather_on_mc.IoValue Then
							If OnStartOfInjection(Globals.InjectionState.MC) Then
								' An accepted trigger re-arms gathering only on a
								' NetworkDeviceServer; other server types keep the gather list
								' from the previous start.
								If ConnectionMgr.Current.DeviceServer.GetType Is GetType(NetworkDeviceServer) Then
									StartDataGathering()
								End If
							End If
						End If
					End If
				End If

				If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
					Exit While
				End If
				If ConnectionMgr.Current.DeviceServer Is Nothing Then
					GoTo PollSkipped
				End If
				If Not ConnectionMgr.Current.DeviceServer.GetValue(countersAndRecipe) Then
					GoTo PollSkipped
				End If
				' Once set, Recipe_change makes every later cycle skip at its first check.
				If recipeLoadCounter.RecipeReloadNeeded Then
					Recipe_change = True
					_pollLoopEventData.RaiseRecipeChange()
				End If
				_pollingData.InjectionSignals(1) = Controller.start_inj1.IoValue
				_pollingData.InjectionSignals(2) = Controller.start_inj2.IoValue
				' Signal 3 is True only when the additional IMM signal type is 1 and sop is on.
				_pollingData.InjectionSignals(3) = Imm._AdditionalIMMSignalType.IoValue = 1 AndAlso Controller.sop.IoValue
				Dim newTrigger As Globals.InjectionState = Globals.InjectionState.None
				' Compares the three counters with their last values. The first one that changed
				' sets its screw's flag and ends the loop, so a later counter that also changed
				' keeps its old stored value and triggers next cycle. Example: stored {5,7,0} and
				' read {6,8,0} trigger screw 0 now and screw 1 on the next cycle.
				For i As Integer = 0 To 2
					Dim counter As Integer = countersAndRecipe(i).IoValue
					If Not countersSeeded Then
						lastBitmaskValue(i) = counter
					ElseIf counter <> lastBitmaskValue(i) Then
						lastBitmaskValue(i) = counter
						newTrigger = newTrigger Or Globals.ZeroBasedScrewInjectionSignals(i)
						Exit For
					End If
				Next
				countersSeeded = True
				If newTrigger <> Globals.InjectionState.None Then
					If OnStartOfInjection(newTrigger) Then
						If ConnectionMgr.Current.DeviceServer.GetType Is GetType(NetworkDeviceServer) Then
							StartDataGathering()
						End If
					End If
				End If

				If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
					Exit While
				End If
				' After a trace is read the latch is cleared so the next trigger can start a
				' gather. The list is rebuilt only when the tracker reports changes, and the
				' server's flag is cleared last.
				If ConnectionMgr.Current.DeviceServer.IsGatherDataAvailable() Then
					GetGatheredData()
					_dataGatheringStarted = False
					If gatherTracker.HasChanges Then
						StartDataGathering()
						gatherTracker.Reset()
					End If
					ConnectionMgr.Current.DeviceServer.ClearGatherDataAvailable()
				End If

				If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
					Exit While
				End If
				' Manages its own alarms
				If ConnectionMgr.Current.DeviceServer Is Nothing Then
					GoTo PollSkipped
				End If
				Dim newAlarms() As HardwareAlarm = ConnectionMgr.Current.DeviceServer.UpdateAlarms()
				' An empty result raises nothing.
				If newAlarms.Count > 0 Then
					_pollLoopEventData.RaiseAlarmsChanged(New AlarmsChangedEventArgs(newAlarms))
				End If

				If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
					Exit While
				End If
				If ConnectionMgr.Current.DeviceServer Is Nothing Then
					GoTo PollSkipped
				End If
				results = ConnectionMgr.Current.DeviceServer.GetValue(New String() {"p504", "p609"})
				If results Is Nothing OrElse results.Length <> 2 Then
					GoTo PollSkipped
				End If
				' results(0) becomes SystemInitialized and results(1) initializes HmiChanged.
				SystemInitialized = CType(CInt(results(0)), PMAC_Commands.SystemInitialization)
				Controller.HmiChanged.Initialize(CInt(results(1)))

				If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
					Exit While
				End If
				If ConnectionMgr.Current.DeviceServer Is Nothing Then
					GoTo PollSkipped
				End If
				results = ConnectionMgr.Current.DeviceServer.SendCntrlCommand("P"c)
				' The P command has to return exactly one value per pin position slot; each value
				' is also passed to SavePolledData.
				If results Is Nothing OrElse results.Length <> _pollingData.PinPositionMm.Length Then
					GoTo PollSkipped
				End If
				Array.Copy(results, _pollingData.PinPositionMm, results.Length)

				For position As Integer = 0 To results.Count - 1
					ConnectionMgr.Current.DeviceServer.SavePolledData(GatherVariableType.Position, position, results(position))
				Next
				If Not Imm Is Nothing Then
					If Imm._ScrewData(0).AnalogInputInstalled.IoValue Then
						If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
							Exit While
						End If
						If ConnectionMgr.Current.DeviceServer Is Nothing Then
							GoTo PollSkipped
						End If
						' The address form depends on the run mode. The second screw reads the
						' address one past the first screw's.
						If TheRunMode = Globals.RunMode.NewSimulator Then
							If Not ConnectionMgr.Current.DeviceServer.GetValue(Of Integer)(String.Format("ecat[0].IO[{0}].data", _a_screw_position), polledValue) Then
								GoTo PollSkipped
							End If
						Else
							If Not ConnectionMgr.Current.DeviceServer.GetValue(Of Integer)(String.Format("sys.Ddata[{0}]", _a_screw_position), polledValue) Then
								GoTo PollSkipped
							End If
						End If
						_pollingData.ScrewPositions(0) = polledValue
						ConnectionMgr.Current.DeviceServer.SavePolledData(GatherVariableType.AnalogInput, 0, _pollingData.ScrewPositions(0))
					End If
					If Imm._ScrewData(1).AnalogInputInstalled.IoValue Then
						If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
							Exit While
						End If
						If ConnectionMgr.Current.DeviceServer Is Nothing Then
							GoTo PollSkipped
						End If
						If TheRunMode = Globals.RunMode.NewSimulator Then
							If Not ConnectionMgr.Current.DeviceServer.GetValue(Of Integer)(String.Format("ecat[0].IO[{0}].data", _a_screw_position + 1), polledValue) Then
								GoTo PollSkipped
							End If
						Else
							If Not ConnectionMgr.Current.DeviceServer.GetValue(Of Integer)(String.Format("sys.Ddata[{0}]", _a_screw_position + 1), polledValue) Then
								GoTo PollSkipped
							End If
						End If
						_pollingData.ScrewPositions(1) = polledValue
						ConnectionMgr.Current.DeviceServer.SavePolledData(GatherVariableType.AnalogInput, 1, _pollingData.ScrewPositions(1))
					End If
				End If

				' add zero based counter
				For i As Integer = 1 To 3
					' Injection signals 1 to 3 are saved as start-of-injection channels 0 to 2, as
					' 1 or 0.
					ConnectionMgr.Current.DeviceServer.SavePolledData(GatherVariableType.StartOfInjection, i - 1, If(_pollingData.InjectionSignals(i), 1, 0))
				Next
				If _pollingData.ExtraAIs.Length > 0 Then
					' Each value is converted as in GetGatheredData, with a 1-based ID and a fixed
					' 15000 PSI range, while the raw count goes to SavePolledData.
					If Controller.UseAi.IoValue OrElse Controller.Capabilities.HasMotorAnalogInput(ValueSelector.LiveValue) Then

						If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
							Exit While
						End If
						If ConnectionMgr.Current.DeviceServer Is Nothing Then
							GoTo PollSkipped
						End If

						results = ConnectionMgr.Current.DeviceServer.GetPressure(_pollingData.XaiIDs)

						If results Is Nothing OrElse (results.Length <> _pollingData.ExtraAIs.Length) Then
							GoTo PollSkipped
						End If

						Dim ai_range As Single = 0

						ai_range = 15000
						Dim pressureUnits As Globals.PressureUnitsType = CType(My.Settings.PressureUnits, Globals.PressureUnitsType)

						For index = 0 To results.Length - 1
							Dim aiPos As Integer = _pollingData.XaiIDs(index)
							_pollingData.ExtraAIs(index) = Globals.ConvertPressureUnits(CSng(results(index)), Globals.PressureUnitsType.RawCounts, pressureUnits, New Globals.PressureConversion(Globals.GlobalAiObj._offset(aiPos - 1).IoValue, Globals.GlobalAiObj._span(aiPos - 1).IoValue, ai_range, Globals.PressureUnitsType.PSI))
							ConnectionMgr.Current.DeviceServer.SavePolledData(GatherVariableType.ExtraAnalogInput, index, results(index))
						Next
					End If
				End If

				If Controller.Capabilities.HasCurrent Then
					If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
						Exit While
					End If
					If ConnectionMgr.Current.DeviceServer Is Nothing Then
						GoTo PollSkipped
					End If
					results = ConnectionMgr.Current.DeviceServer.GetCurrentValue()
					'do the scale factor conversion outside of plottool
					If results Is Nothing OrElse (results.Length <> _pollingData.Current.Length) Then
						GoTo PollSkipped
					End If
					For index = 0 To results.Length - 1
						' Scaled by 0.01 for the live value, the same factor GetGatheredData uses,
						' while the raw value is saved.
						_pollingData.Current(index) = results(index) * 0.01
						ConnectionMgr.Current.DeviceServer.SavePolledData(GatherVariableType.Current, index, results(index))
					Next
				End If
				' At end as this sends polling commands
				For motor As Integer = 0 To CInt(giNumMotorsMinusOne)
					If (_bigSystemPollingThreadCancel.WaitOne(0)) Then
						Exit While
					End If
					If ConnectionMgr.Current.DeviceServer Is Nothing Then
						GoTo PollSkipped
					End If
					ConnectionMgr.Current.DeviceServer.GetValue(New IoVar(Of Integer)() {Controller.p_ss_notdone_counter(motor), Controller.p_pin_opened_counter(motor), Controller.p_forced_closed_counter(motor), Controller.p_fe_total_counter(motor), Controller.p_fe_recovery_ok_counter(motor), Controller.p_fe_recovery_notok_counter(motor), Controller._calibration_status(motor), Controller._preload_status(motor)})
				Next
			Catch ex As Exception
				' Execution falls through to SwapData after an exception, so the partly updated
				' snapshot is published for that cycle.
				DebugItNow(ex)
			End Try
			Try
				SwapData()
				_pollLoopEventData.RaisePollCompleted()
				If needHealStateReport Then
					needHealStateReport = False
					_LogDebug("Polling thread resumed polling")
				End If
				allowReport = True
			Catch ex As Exception
				DebugItNow(ex)
			End Try
			' Keeps successful cycles and cycles that threw out of the PollSkipped block.
			Continue While
' Reached only by GoTo. Only the first skip in a run is logged, and the next successful cycle logs
' that polling resumed.
PollSkipped:
			If allowReport Then
				allowReport = False
				_LogDebug("Polling thread skipped")
			End If
			needHealStateReport = True
		End While
		_LogDebug("Polling thread AutoResetEvent.Set()")
		' Pending flags signaled through events(0) are drained first because WaitAny favors the
		' lower index. The join below then waits at most 500 ms.
		events(1).Set()
		_LogDebug("Polling thread Thread.Join()")
		eventThread.Join(500)
		_LogDebug("Polling thread stopped")
	End Sub
	Private Sub _LogDebug(msg As String)
	End Sub
	''' <summary>
	''' Runs while the wake signal is the one that fires. Copy drains and clears the shared mailbox
	''' under its lock, and events are raised from the local copy with no lock held, in a fixed
	''' order: injection, alarms, gathering, poll, recipe, state. Several Raise calls between wakes
	''' collapse into one event each, except alarms, which are all delivered.
	''' </summary>
	Private Sub _EventReportThread(parameters As Object)
		' Run events on another thread so that event handlers do not need to be multi-threaded
		Dim events As AutoResetEvent() = DirectCast(parameters, AutoResetEvent())
		Dim localEventData As New _EventData
		While WaitHandle.WaitAny(events) = 0
			localEventData.Copy(_pollLoopEventData)
			If localEventData.StartOfInjections <> Globals.InjectionState.None Then
				RaiseEvent StartOfInjectionOccurred(localEventData.StartOfInjections)
			End If

			For Each alarmArgs As AlarmsChangedEventArgs In localEventData.AlarmsChangedList
				RaiseEvent AlarmsChanged(Me, alarmArgs)
			Next

			If localEventData.DataGatheringFinished Then
				RaiseEvent DataGatheringFinished()
			End If
			' A PollCompleted flag is dropped rather than held over while Controller is Nothing,
			' because Copy has already cleared it.
			If Not IsNothing(Controller) Then
				If localEventData.PollCompleted Then
					RaiseEvent PollCompleted(Me, EventArgs.Empty)
				End If
			End If
			If localEventData.RecipeChanged Then
				RaiseEvent RecipeChanged(Me, EventArgs.Empty)
			End If
			If localEventData.SystemStateChanged Then
				RaiseEvent SystemStateChanged(Me, EventArgs.Empty)
			End If
		End While
	End Sub
	''' <summary>
	''' A manual-reset event, so every WaitOne(0) check sees the cancel once it is set; StartThreads
	''' resets it before starting a new thread.
	''' </summary>
	Private _bigSystemPollingThreadCancel As New Threading.ManualResetEvent(False)
	Private _bigSystemPollingThread As Threading.Thread = Nothing
	''' <summary>
	''' When pressure profiling is supported, reads one variable per motor numbered from p761: motor
	''' 0 reads p761 and motor 1 reads p762.
	''' </summary>
	Private Sub _GetProfileOffset()
		If Controller.Capabilities.SupportsPressureProfiling(ValueSelector.LiveValue) Then
			Dim usedVariables As New List(Of String)
			For i As Integer = 0 To CInt(giNumMotorsMinusOne)
				usedVariables.Add(String.Format("p{0}", 761 + i))
			Next
			If usedVariables.Count <> 0 Then
				Dim v() As Double = ConnectionMgr.Current.DeviceServer.GetValue(usedVariables)
				If v IsNot Nothing AndAlso v.Length = usedVariables.Count Then
					LastProfileOffset = v.ToList
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Clears the connection manager first, which drops the Disconnected handler, then signals
	''' cancel and waits up to 10 s for the polling thread. It then removes the IO output hook. A
	''' timed-out join still sets the field to Nothing, so a later StartThreads creates a new
	''' thread.
	''' </summary>
	Public Sub AbortThreads()
		SyncLock _abortLock
			Try
				Splat.LogHost.Log(Me).Debug("Aborting controller threads")

				_connectionMgr = Nothing
				_bigSystemPollingThreadCancel.Set()
				If _bigSystemPollingThread IsNot Nothing Then
					If Not _bigSystemPollingThread.Join(10000) Then
						Splat.LogHost.Log(Me).Debug("Timed-out waiting for join of polling thread")
					End If
					_bigSystemPollingThread = Nothing
				End If
				IoVarDelayedUpdater.TheUpdater.UpdateProc = Nothing
				Splat.LogHost.Log(Me).Debug("Aborted controller threads")
			Catch ex As Exception
				DebugItNow(ex)
			End Try
		End SyncLock
	End Sub
	''' <summary>
	''' Starts a polling thread only when none is alive, first joining a dead previous thread with
	''' no wait. The IO hook and its 50 ms delay are set on every call.
	''' </summary>
	Public Sub StartThreads()
		_connectionMgr = ConnectionMgr.Current
		If _bigSystemPollingThread Is Nothing OrElse Not _bigSystemPollingThread.IsAlive Then
			Splat.LogHost.Log(Me).Debug("Starting controller threads")
			If _bigSystemPollingThread IsNot Nothing Then
				_bigSystemPollingThread.Join(0)
			End If
			_bigSystemPollingThread = New Threading.Thread(AddressOf BigSystemPollingThread)
			' Reset before Start so the new thread does not see a previous abort.
			_bigSystemPollingThreadCancel.Reset()
			_bigSystemPollingThread.Start()
		End If
		IoVarDelayedUpdater.TheUpdater.UpdateProc = AddressOf OutputIO
		' This so GUI settles before writing IO
		IoVarDelayedUpdater.TheUpdater.Delay = 50
	End Sub
	''' <summary>
	''' Runs on whichever thread raises Disconnected; aborting also unhooks this handler because it
	''' clears _connectionMgr.
	''' </summary>
	Private Sub connectionMgr_Disconnected(sender As Object, e As EventArgs) Handles _connectionMgr.Disconnected
		Try
			_LogDebug("Controller connectionMgr_Disconnected, aborting threads")
			AbortThreads()
		Catch ex As Exception
			DebugItNow(ex)
		End Try
	End Sub

	''' <summary>
	''' Mailbox of pending notifications. Reset and Copy work by reflection over its public instance
	''' fields, which the shared constructor sorts into Boolean, list and enum groups. A field of
	''' any other type makes the type initializer throw, so adding a notification only needs a
	''' public field of one of those types plus a Raise method.
	''' </summary>
	Private Class _EventData
		Public AlarmsChangedList As New List(Of AlarmsChangedEventArgs)
		Public PollCompleted As Boolean
		Public DataGatheringFinished As Boolean = False
		Public StartOfInjections As Globals.InjectionState
		Public SystemStateChanged As Boolean
		Public RecipeChanged As Boolean
		''' <summary>
		''' Set after every Raise, outside the lock; Reset has to bind it before any Raise, or Set
		''' is called on Nothing.
		''' </summary>
		Private _signal As AutoResetEvent = Nothing
		Private ReadOnly _lock As New Object
		Private Shared _listFields As New List(Of Reflection.FieldInfo)
		Private Shared _booleanFields As New List(Of Reflection.FieldInfo)
		Private Shared _enumFields As New List(Of Reflection.FieldInfo)

		Shared Sub New()
			' The Public flag leaves out private fields such as _signal and _lock, so they are
			' never cleared or copied.
			For Each field As Reflection.FieldInfo In GetType(_EventData).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
				If field.FieldType Is GetType(Boolean) Then
					_booleanFields.Add(field)
				ElseIf GetType(IList).IsAssignableFrom(field.FieldType) Then
					_listFields.Add(field)
				ElseIf field.FieldType.IsEnum Then
					_enumFields.Add(field)
				Else
					Throw New Exception(String.Format("Unsupported field type in _EventData: {0}", field.FieldType))
				End If
			Next
		End Sub

		''' <summary>
		''' Rebinds the signal and clears every flag and list; enum fields go to 0.
		''' </summary>
		Public Sub Reset(signal As AutoResetEvent)
			SyncLock _lock
				_signal = signal
				For Each field As Reflection.FieldInfo In _listFields
					Dim list As IList = DirectCast(field.GetValue(Me), IList)
					list.Clear()
				Next
				For Each field As Reflection.FieldInfo In _booleanFields
					field.SetValue(Me, False)
				Next
				For Each field As Reflection.FieldInfo In _enumFields
					field.SetValue(Me, 0)
				Next
			End SyncLock
		End Sub

		''' <summary>
		''' Takes only the source's lock. It moves every list, Boolean and enum into this instance
		''' and clears them in the source, so each notification is delivered once. The destination
		''' belongs to the report thread alone, so no lock is taken on it.
		''' </summary>
		Public Sub Copy(src As _EventData)
			SyncLock src._lock
				For Each field As Reflection.FieldInfo In _listFields
					Dim destList As IList = DirectCast(field.GetValue(Me), IList)
					destList.Clear()
					Dim srcList As IList = DirectCast(field.GetValue(src), IList)
					For Each item As Object In srcList
						destList.Add(item)
					Next
					srcList.Clear()
				Next
				For Each field As Reflection.FieldInfo In _booleanFields
					field.SetValue(Me, field.GetValue(src))
					field.SetValue(src, False)
				Next
				For Each field As Reflection.FieldInfo In _enumFields
					field.SetValue(Me, field.GetValue(src))
					field.SetValue(src, 0)
				Next
			End SyncLock
		End Sub

		''' <summary>
		''' Each Raise updates its field under the lock, then signals outside it. A Raise that
		''' arrives after the report thread's Copy still leaves the AutoResetEvent set, so it is
		''' picked up on the next pass.
		''' </summary>
		Public Sub RaiseAlarmsChanged(e As AlarmsChangedEventArgs)
			SyncLock _lock
				AlarmsChangedList.Add(e)
			End SyncLock
			_signal.Set()
		End Sub

		Public Sub RaiseDataGathering()
			SyncLock _lock
				DataGatheringFinished = True
			End SyncLock
			_signal.Set()
		End Sub

		Public Sub RaisePollCompleted()
			SyncLock _lock
				PollCompleted = True
			End SyncLock
			_signal.Set()
		End Sub

		Public Sub RaiseStartOfInjection(inj As Globals.InjectionState)
			SyncLock _lock
				' Flags accumulate with Or until drained, so Inj1 followed by MC before a drain
				' give one event carrying both flags.
				StartOfInjections = StartOfInjections Or inj
			End SyncLock
			_signal.Set()
		End Sub

		Public Sub RaiseSystemState()
			SyncLock _lock
				SystemStateChanged = True
			End SyncLock
			_signal.Set()
		End Sub

		Public Sub RaiseRecipeChange()
			SyncLock _lock
				RecipeChanged = True
			End SyncLock
			_signal.Set()
		End Sub
	End Class

	''' <summary>
	''' One gathered trace. Container rows are indexed by motor, except ActualExtraAi, which follows
	''' gather list order. The tolerance arrays have 25 slots, indexes 0 to 24.
	''' </summary>
	Public Class GatheredData
		Public iNumSamples As Integer = 0
		Public mSampleTime As Double = 0.0326
		Public CycleNumber As Integer = 0
		Public InjectionSignals As Globals.InjectionState = Globals.InjectionState.None
		Public NumGatheredSamples As New Dictionary(Of Integer, Integer)
		Public ActualPosition As New RALBETO.Framework.Core.TwoDContainer(Of Double)
		Public ActualPressure As New RALBETO.Framework.Core.TwoDContainer(Of Double)
		Public ActualVelocity As New RALBETO.Framework.Core.TwoDContainer(Of Double)
		Public FollowingError As New RALBETO.Framework.Core.TwoDContainer(Of Double)
		Public ScrewPosition1 As New RALBETO.Framework.Core.TwoDContainer(Of Double)
		Public ScrewPosition2 As New RALBETO.Framework.Core.TwoDContainer(Of Double)
		Public ActualExtraAi As New RALBETO.Framework.Core.TwoDContainer(Of Double)
		Public MotorCurrent As New RALBETO.Framework.Core.TwoDContainer(Of Double)
		Public SOI1 As New List(Of Double)
		Public SOI2 As New List(Of Double)
		Public SOI3 As New List(Of Double)
		Public PMPinPositionTol(24) As List(Of RALBETO.Framework.Core.ITimeSeries)
		Public PMPressureControlTol(24) As List(Of RALBETO.Framework.Core.ITimeSeries)

		Public Function IsScrewActive(screw As Integer) As Boolean
			' Takes a 1-based screw number: screw 1 checks ZeroBasedScrewInjectionSignals(0).
			Return InjectionSignals.HasFlag(Globals.ZeroBasedScrewInjectionSignals(screw - 1))
		End Function
	End Class

	''' <summary>
	''' The first value read only seeds the counter. After that, each Initialize recomputes the flag
	''' as whether the new value differs from IoValue, which is read before MyBase.Initialize runs.
	''' The flag therefore returns to False when two reads in a row match.
	''' </summary>
	Private Class _RecipeLoadCounter
		Inherits IoVar(Of Integer)
		Private _firstTime As Boolean = True
		Private _recipeReloadNeeded As Boolean = False

		Public ReadOnly Property RecipeReloadNeeded As Boolean
			Get
				Return _recipeReloadNeeded
			End Get
		End Property

		Public Overrides Sub Initialize(value As Integer)
			If _firstTime Then
				_firstTime = False
			Else
				_recipeReloadNeeded = Not (IoValue = value)
			End If
			MyBase.Initialize(value)
		End Sub
	End Class

	''' <summary>
	''' Turns one polled bit field, with one bit per motor, into per-motor alarm updates, reporting
	''' only motors whose bit changed since the previous value.
	''' </summary>
	Private Class OneAlarmManyMotorsBitField
		Private _lastAlarmMask As Long = 0
		Public ReadOnly Address As String
		Private ReadOnly _alarm As HardwareAlarm.AlarmType

		Public Sub New(address As String, alarm As HardwareAlarm.AlarmType)
			Me.Address = address
			_alarm = alarm
		End Sub

		Public Sub SetValue(value As Double)
			' Keeps only the bits for the configured motors: with 4 motors, (1 << 4) - 1 = 15
			' keeps bits 0 to 3.
			Dim alarmMask As Long = CLng(value) And ((1L << giNumMotors.IoValue) - 1L)
			Dim motorBit As Long = 1
			Dim changed As Long
			Dim motor As Integer
			Dim bitValue As Long
			For i As Integer = 0 To giNumMotorsMinusOne.IoValue
				' A disabled motor's bit is cleared, so disabling a motor that has an active alarm
				' reports that alarm as cleared.
				If Not Controller._enabled(i).IoValue Then
					alarmMask = alarmMask And Not motorBit
				End If
				motorBit <<= 1
			Next
			changed = alarmMask Xor _lastAlarmMask
			motor = 0
			bitValue = 1
			While changed <> 0
				' changed And ((Not changed) + 1) isolates the lowest set bit. Bits are removed
				' from low to high, so motor and bitValue only move up. Example: previous 0101 and
				' new 0110 give changed 0011, so motor 0 is reported cleared and motor 1 set.
				Dim lowBit As Long = changed And ((Not changed) + 1L)
				While lowBit <> bitValue
					motor += 1
					bitValue <<= 1
				End While
				HardwareAlarmManager.Current.UpdateAlarm(New HardwareAlarm(motor, _alarm, (alarmMask And lowBit) <> 0), True)
				changed -= lowBit
			End While
			_lastAlarmMask = alarmMask
		End Sub
	End Class

	''' <summary>
	''' Decides whether the gather list must be rebuilt after a trace. That happens when a resize
	''' was latched, or when the gather rate or the second screw's analog input setting differ from
	''' what Reset recorded. The Single.MinValue start makes HasChanges True until the first Reset.
	''' </summary>
	Private Class DataGatherChangeTracker
		Implements Splat.IEnableLogger
		Private _lastGatherRate As Single = Single.MinValue
		Private _lastSP2Installed As Boolean = False
		Private _needRebuild As Boolean = False

		Public Property NeedRebuild As Boolean
			Get
				Return _needRebuild
			End Get
			Set(value As Boolean)
				' Setting False is ignored; only Reset clears the latch.
				If value Then
					_needRebuild = True
				End If
			End Set
		End Property

		Private ReadOnly Property _rtGatherRate As Single
			Get
				Return Controller._GatherRate.IoValue
			End Get
		End Property

		Private ReadOnly Property _rtSP2Installed As Boolean
			Get
				Return Imm._ScrewData(1).AnalogInputInstalled.IoValue
			End Get
		End Property

		Public ReadOnly Property HasChanges As Boolean
			Get
				Return _needRebuild OrElse _lastGatherRate <> _rtGatherRate OrElse _lastSP2Installed <> _rtSP2Installed
			End Get
		End Property

		Public Sub Reset()
			_lastGatherRate = _rtGatherRate
			_lastSP2Installed = _rtSP2Installed
			_needRebuild = False
		End Sub
	End Class

	''' <summary>
	''' Groups the set commands of one OutputIO call. Concatenable commands are packed into strings,
	''' and the others are kept one per entry. OutputCommands sends packed, then separate, then
	''' must-be-last commands.
	''' </summary>
	Private Class OutputHelper
		Private concatenatedCommands As New List(Of String)
		Private cannotConcatenateList As New List(Of String)
		Private mustBeLastList As New List(Of String)

		Public Sub Add(variable As CommittableVarBase)
			' Variables with a blank process name are skipped.
			If String.IsNullOrWhiteSpace(variable.ProcessName) Then
				' Nothing to write for a variable without a process name
			Else
				AddToLists(PMacDeviceServer.BuildSetCommand(variable), variable.UpdateType)
			End If
		End Sub

		Private Sub AddToLists(command As String, updateType As CommittableVarBase.UpdateClass)
			Select Case updateType
				Case CommittableVarBase.UpdateClass.CanConcatenate
					Dim last As Integer = concatenatedCommands.Count - 1
					' A new packed string starts when adding the command would pass 100
					' characters. Example: 95 characters already packed plus a 10-character
					' command start a new entry, and a command over 100 characters gets an entry
					' of its own.
					If last < 0 OrElse concatenatedCommands(last).Length + command.Length > 100 Then
						concatenatedCommands.Add("")
						last += 1
					End If
					concatenatedCommands(last) &= command
				Case CommittableVarBase.UpdateClass.CannotConcatenate
					cannotConcatenateList.Add(command)
				Case CommittableVarBase.UpdateClass.MustBeLast
					mustBeLastList.Add(command)
				Case Else
					' An unknown update class throws here, which ends OutputIO before any command
					' is sent.
					Throw New ArgumentException()
			End Select
		End Sub

		Public Sub OutputCommands()
			If ConnectionMgr.Current.DeviceServer IsNot Nothing Then
				For Each commandList As List(Of String) In New List(Of String)() {concatenatedCommands, cannotConcatenateList, mustBeLastList}
					For Each command As String In commandList
						Try
							ConnectionMgr.Current.DeviceServer.SendCommand(command)
						Catch ex As Exception
							DebugItNow(String.Format("Failed to send command {0}", command))
							DebugItNow(ex)
							' Return also stops the remaining lists, so none of the later commands
							' in this batch are sent.
							Return
						End Try
					Next
				Next
			End If
		End Sub
	End Class
End Class
