''' <summary>
''' Represents one alarm event: which alarm it is, which zero-based motor it concerns, and whether
''' it is being raised or cleared. Each event is stamped with the active user's name and the time it
''' was constructed. The constructors fill read-only fields once. On each read, the Text property
''' builds a localized message through GetMessage and stores it in the base class's Text before
''' returning it. GetMessage maps each alarm type to an I18N string, inserts the one-based motor
''' number for per-motor alarms, and falls back to a generic unknown-status message.
''' </summary>
Public Class HardwareAlarm
    Inherits RALBETO.Framework.Core.HardwareAlarmBase

    ''' <summary>
    ''' Direction of the event: Raise marks the alarm as becoming active and Clear as going away.
    ''' The Boolean constructor maps True and False onto these.
    ''' </summary>
    Public Enum AlarmChange
        Raise
        Clear
    End Enum

    ''' <summary>
    ''' Members have no explicit values, so each takes the next integer in declaration order,
    ''' starting at zero. Adding or moving a member renumbers every member after it, which changes
    ''' any number stored or shown for those alarms. A member without a dedicated case in GetMessage
    ''' falls to the generic message there.
    ''' </summary>
    Public Enum AlarmType
        'System IO Alarms
        ImmEStop

        ImmNozzlesDisabled
        ImmSafetyGateOpen
        ImmWaitingForTemperatureSP

        MoldSignalNotDetected

        ClosePinProgMalfunction
        ClosePinProgNotStart
        mold_open_exceed_Max_cycle_Time
        inj1_exceed_Max_cycle_Time
        inj2_exceed_Max_cycle_Time

        'Nozzle Alarms
        NozzleCurrentLimit
        NozzleDriveOvervolt
        NozzleDriveTemp
        NozzleDriveUndervolt
        NozzleFailedRecovery
        NozzleFatalFE
        NozzleFeedbackError
        NozzleIncompleteSequence
        NozzleMotorTemp
        NozzleNegLimitSwitch
        NozzleOpenedAtEnd
        NozzlePhasingError
        NozzlePosLimitSwitch
        NozzleShortCircuit
        NozzleSuccessfulRecovery
        NozzleVoltageLimit
        NozzleWarningFE
        NozzleSoftLimit

        NozzleCalibrationDidNotMove
        NozzleCalibrationNotEnoughMovement
        NozzleCalibrationReverse
        NozzleCalibrationStuckAtLimit
        NozzleCalibrationCantFindLimit
        NozzleCalibrationFailedToClose
        NozzleCalibrationMotorDidNotEnable
        NozzleCalibrationMotorDidNotReachHomeCurrent
        NozzleCalibrationMotorDidNotMoveFromHardStop

        preload_failed_to_move_back
        preload_failed_to_find_gate
        preload_reached_max_travel

        'HPU
        HPUMotorNotRuning
        HPUAccumulatorNotCharged
        HPUFilterClogged
        HPUOilTempratureHigh
        HPUOilLevelLow

        PinsDidNotOpen

        'System PLC handshake
        SystemNotReady
        SystemOutputError

        ' Mold Manager alarms
        MoldManagerCommFail        ' No connection with the mold manager
        MoldManagerMissingRecipe   ' Could not find the specified recipe. The recipe doesn't exist.
        MoldManagerImmActive       ' IMM not active. Cannot process recipe form the mold manager because the IMM system is not available.
        MoldManagerInvalidId       ' Invalid mold ID. Has not been defined in the IMM system
        MoldManagerBadRecipe       ' Bad recipe. Wrong data format or fields values not valid
        MoldManagerTerminated      ' Mold Manager process has been terminated.
        MoldManagerMissingMap      ' Mold id file is missing from the IMM PC

        PinPositionOOT
        PressureControlOOT

        'Unknown
        Unknown
    End Enum

    ''' <summary>
    ''' Set only by the constructors; tells whether this event raises or clears Alarm.
    ''' </summary>
    Public ReadOnly Action As AlarmChange
    Public ReadOnly Alarm As AlarmType
    ''' <summary>
    ''' Zero-based motor index; messages show it plus one. Alarms not tied to a motor still store
    ''' whatever index the caller passed, and GetMessage ignores it for them.
    ''' </summary>
    Public ReadOnly Motor As Integer

    ''' <summary>
    ''' Recomputes the message from Motor and Alarm on every read and writes it into the base Text
    ''' before returning it. The constructors do not set the base Text, so it holds whatever the
    ''' most recent read produced.
    ''' </summary>
    Public ReadOnly Property Text() As String
        Get
            MyBase.Text = GetMessage(Motor, Alarm)
            Return MyBase.Text
        End Get
    End Property

    ''' <summary>
    ''' User is built from the global active user name and TimeStamp from Now, so both reflect the
    ''' moment of construction, not the moment the alarm is displayed or logged.
    ''' </summary>
    Public Sub New(ByVal motorIndex As Integer, ByVal alarm As AlarmType, ByVal action As AlarmChange)
        Me.Motor = motorIndex
        Me.Alarm = alarm
        Me.Action = action
        Me.User = New RALBETO.Framework.Core.User(gActiveUserName)
        Me.TimeStamp = Now
    End Sub

    ''' <summary>
    ''' Overload for callers holding a Boolean state: True raises and False clears. It delegates to
    ''' the main constructor so the user and time stamping happen in one place.
    ''' </summary>
    Public Sub New(ByVal motorIndex As Integer, ByVal alarm As AlarmType, ByVal raiseAlarm As Boolean)
        Me.New(motorIndex, alarm, GetAlarmChange(raiseAlarm))
    End Sub

    Private Shared Function GetAlarmChange(ByVal raiseAlarm As Boolean) As AlarmChange
        If raiseAlarm Then Return AlarmChange.Raise Else Return AlarmChange.Clear
    End Function

    ''' <summary>
    ''' Turns an alarm into display text. oneBasedMotorNum converts the stored index for people, so
    ''' motor 0 is shown as 1 and motor 5 as 6; only the per-motor cases use it.
    ''' </summary>
    Private Shared Function GetMessage(ByVal motor As Integer, ByVal alarm As AlarmType) As String
        Dim oneBasedMotorNum = motor + 1
        Select Case alarm
            Case AlarmType.HPUMotorNotRuning
                Return I18N_HPUMotorNotRuning
            Case AlarmType.HPUAccumulatorNotCharged
                Return I18N_HPUAccumulatorNotCharged
            Case AlarmType.HPUFilterClogged
                Return I18N_HPUFilterClogged
            Case AlarmType.HPUOilTempratureHigh
                Return I18N_HPUOilTempratureHigh
            Case AlarmType.HPUOilLevelLow
                Return I18N_HPUOilLevelLow
            Case AlarmType.ImmEStop
                Return I18N_IMMStatusEStop
            Case AlarmType.ImmNozzlesDisabled
                Return I18N_IMMStatusNozzlesDisabled
            Case AlarmType.ImmSafetyGateOpen
                Return I18N_IMMStatusSafetyGateOpen
            Case AlarmType.ImmWaitingForTemperatureSP
                Return I18N_IMMStatusWaitingForTemperatureSP
            Case AlarmType.MoldSignalNotDetected
                Return I18N_MoldSignalNotDetected
            ' Both close-pin program alarms share one generic contact message, followed by the
            ' alarm value in parentheses so the two can be told apart.
            Case AlarmType.ClosePinProgMalfunction, AlarmType.ClosePinProgNotStart
                Return I18N_ErrorContactRALBETO & String.Format(" ({0})", Int32.Parse(alarm))
            Case AlarmType.mold_open_exceed_Max_cycle_Time
                Return I18N_msgMoldOpenExceedMaxCycleTime
            Case AlarmType.inj1_exceed_Max_cycle_Time
                Return I18N_msgInj1ExceedMaxCycleTime
            Case AlarmType.inj2_exceed_Max_cycle_Time
                Return I18N_msgInj2ExceedMaxCycleTime
            ' From here on, each nozzle alarm passes the one-based motor number as the single
            ' format argument of its localized template.
            Case AlarmType.NozzleCurrentLimit
                Return String.Format(I18N_NozzleStatusCurrentLimit, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleDriveOvervolt
                Return String.Format(I18N_NozzleStatusDriveOvervolt, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleDriveTemp
                Return String.Format(I18N_NozzleStatusDriveTemp, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleDriveUndervolt
                Return String.Format(I18N_NozzleStatusDriveUndervolt, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleFailedRecovery
                Return String.Format(I18N_NozzleStatusFailedRecovery, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleFatalFE
                Return String.Format(I18N_NozzleStatusFatalFE, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleFeedbackError
                Return String.Format(I18N_NozzleStatusFeedbackError, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleIncompleteSequence
                Return String.Format(I18N_NozzleStatusIncompleteSequence, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleMotorTemp
                Return String.Format(I18N_NozzleStatusMotorTemp, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleNegLimitSwitch
                Return String.Format(I18N_NozzleStatusNegLimitSwitch, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleOpenedAtEnd
                Return String.Format(I18N_NozzleStatusOpenedAtEnd, oneBasedMotorNum.ToString)
            Case AlarmType.NozzlePhasingError
                Return String.Format(I18N_NozzleStatusPhasingError, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleShortCircuit
                Return String.Format(I18N_NozzleStatusShortCircuit, oneBasedMotorNum.ToString)
            Case AlarmType.NozzlePosLimitSwitch
                Return String.Format(I18N_NozzleStatusPosLimitSwitch, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleSuccessfulRecovery
                Return String.Format(I18N_NozzleStatusSuccessfulRecovery, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleVoltageLimit
                Return String.Format(I18N_NozzleStatusVoltageLimit, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleWarningFE
                Return String.Format(I18N_NozzleStatusWarningFE, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleSoftLimit
                Return String.Format(I18N_SoftLimitReached, oneBasedMotorNum.ToString)
            ' Calibration alarms are also per motor and fill the motor number into their template
            ' the same way.
            Case AlarmType.NozzleCalibrationCantFindLimit
                Return String.Format(I18N_LimitNotFoundInCal, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleCalibrationFailedToClose
                Return String.Format(I18N_CloseFailedInCal, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleCalibrationDidNotMove
                Return String.Format(I18N_PinDidNotMoveInCal, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleCalibrationNotEnoughMovement
                Return String.Format(I18N_PinInvalidRangeInCal, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleCalibrationReverse
                Return String.Format(I18N_PinReversedInCal, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleCalibrationStuckAtLimit
                Return String.Format(I18N_StuckLimitInCal, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleCalibrationMotorDidNotEnable
                Return String.Format(I18N_PinDidNotMoveInCal, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleCalibrationMotorDidNotReachHomeCurrent
                Return String.Format(I18N_PindidNotReachHomeCurrentInCal, oneBasedMotorNum.ToString)
            Case AlarmType.NozzleCalibrationMotorDidNotMoveFromHardStop
                Return String.Format(I18N_CalibMoveFromHardStop, oneBasedMotorNum.ToString)
            ' Preload alarms report the motor number too.
            Case AlarmType.preload_failed_to_find_gate
                Return String.Format(I18N_CalibPreLoadDidnotFindGate, oneBasedMotorNum.ToString)
            Case AlarmType.preload_failed_to_move_back
                Return String.Format(I18N_CalibPreloadFiletoMoveBack, oneBasedMotorNum.ToString)
            Case AlarmType.preload_reached_max_travel
                Return String.Format(I18N_CalibPreloadReachedMaxTravel, oneBasedMotorNum.ToString)
            Case AlarmType.PinsDidNotOpen
                Return I18N_PinsDidNotOpen
            Case AlarmType.SystemNotReady
                Return I18N_SystemNotReady
            Case AlarmType.SystemOutputError
                Return I18N_SystemOutputError
            Case AlarmType.MoldManagerCommFail
                Return I18N_MoldManagerCommFail
            Case AlarmType.MoldManagerMissingRecipe
                Return I18N_MoldManagerMissingRecipe
            Case AlarmType.MoldManagerImmActive
                Return I18N_MoldManagerImmActive
            Case AlarmType.MoldManagerInvalidId
                Return I18N_MoldManagerInvalidId
            Case AlarmType.MoldManagerBadRecipe
                Return I18N_MoldManagerBadRecipe
            Case AlarmType.MoldManagerTerminated
                Return I18N_MoldManagerTerminated
            Case AlarmType.MoldManagerMissingMap
                Return I18N_MissingMoldIDFile
            Case AlarmType.PinPositionOOT
                Return String.Format(I18N_pinPosOOT, oneBasedMotorNum.ToString)
            Case AlarmType.PressureControlOOT
                Return String.Format(I18N_pressureControlOOT, oneBasedMotorNum.ToString)
            ' Fallback for Unknown and any member without its own case. The template receives the
            ' one-based motor number and the enum member's name, so a newly added alarm still
            ' produces readable text until it gets a dedicated message.
            Case Else
                Return String.Format(I18N_StatusUnknown, oneBasedMotorNum.ToString, alarm.ToString)
        End Select
    End Function

End Class
