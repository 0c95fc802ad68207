''' <summary>
''' Answers per-controller-type questions for the rest of the program: most members read the
''' controller type through _GetValue, which returns either the live value read back from the device
''' or the value the user has entered but not yet committed, depending on the ValueSelector. A
''' Select Case then maps that type to a flag, count, limit, layout or format string. Many of these
''' switches throw NotImplementedException for a type they do not list, including NotDefined, so
''' adding a ControllerType value means extending each switch. A few members instead read other
''' shared Globals, such as input counts, the motor count, the UseAi setting or the analog-input
''' object. CanControllerUseSetup and HasCurrent take no selector and read the live and pending
''' values themselves.
''' </summary>
Public Class ControllerCapabilities


#Region "Pressure profile specific"
    ''' <summary>
    ''' Declared Default, so indexing an instance with a selector, as caps(ValueSelector.LiveValue),
    ''' reads this property; the selector is accepted only to match the other members and does not
    ''' change the result.
    ''' </summary>
    Default Public ReadOnly Property MaximumScrews(selector As ValueSelector) As Integer
        Get
            ' Hardcoded to only allow 2 screws
            Return 2
        End Get
    End Property

    ''' <summary>
    ''' Ignores the selector and the controller type; every caller sees True.
    ''' </summary>
    Public ReadOnly Property SupportsExtraInjectionSignal(selector As ValueSelector) As Boolean
        Get
            ' AT this time, all new type controllers support Hold pressure, Lower Setpoint, and Zero -- none of which had the pressure relay.
            ' After considering moving pressure relay enable and disable to the logic loop as an additional step, the hardening
            ' loop and protection from avoiding printing the high reading in the part will help filter the noise.
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsFollowingErrorRecovery(selector As ValueSelector) As Boolean
        Get
            ' NotDefined is not listed below, so asking before a type is chosen throws.
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.SeGate
                    Return True
                Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                    Return False
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

#End Region

#Region "Controller input specific"

    ''' <summary>
    ''' Ignores the selector; the count comes straight from the shared global.
    ''' </summary>
    Public ReadOnly Property XdiCount(selector As ValueSelector) As Integer
        Get
            Return Globals._max_xdi
        End Get
    End Property

    Public ReadOnly Property SupportsDigitalInput(selector As ValueSelector) As Boolean
        Get
            ' False when the global count is zero or below.
            Return XdiCount(selector) > 0
        End Get
    End Property

    ' When a motor analog control is added, a corresponding digital control (brake) is implicitly reserved for that motor.
    Public ReadOnly Property HasMotorAnalogInput(selector As ValueSelector) As Boolean
        Get
            ' Only hGateDF counts; every other type, including NotDefined, gives False without
            ' throwing.
            Return _GetValue(Globals.Controller._Type, selector) = PMAC_Commands.ControllerType.hGateDF
        End Get
    End Property

#Region "Analog input definitions"

    ' define a ai device. An Analog input signal that is configured at startup.
    Public Function aiCount(selector As ValueSelector) As Integer
        ' Returns the full total without subtracting motor-reserved inputs; XaiCount below makes
        ' that subtraction.
        Return Globals._max_xai
    End Function

    ' Determines the number of Analog input devices that are available are for auxillary use.
    Private Function XaiCount(selector As ValueSelector) As Integer
        ' Example: on an hGateDF with _max_xai 8 and giMaxMotors 3 the result is 5, one input
        ' reserved per motor; other types keep all 8.
        If HasMotorAnalogInput(selector) Then
            Return Globals._max_xai - _GetValue(Globals.giMaxMotors, selector)
        Else
            Return Globals._max_xai
        End If
    End Function

    Public Function SupportsAnalogInput(selector As ValueSelector) As Boolean
        ' Uses the unreduced total, so this can be True while SupportsExtraAnalogInput is False.
        Return Me.aiCount(selector) > 0
    End Function

    Public Function SupportsExtraAnalogInput(selector As ValueSelector) As Boolean
        ' False when every analog input is taken by motors, that is, when the reduced count is
        ' zero or below.
        Return Me.XaiCount(selector) > 0
    End Function

#End Region

    Public Function HasAnalogInputDefined(selector As ValueSelector) As Boolean
        ' Returns False rather than failing while the shared analog-input object has not been
        ' created yet.
        If Globals.GlobalAiObj Is Nothing Then
            Return False
        End If
        ' True only when at least one input is active for the chosen live or pending view.
        Return Globals.GlobalAiObj.GetActiveIDs(selector).Count > 0
    End Function


    '   hGate Fast attack and Leadex Gate
    Public ReadOnly Property CanControllerUseSetup() As Boolean
        Get
            ' Both values are read on every call, whatever the caller wants, because the answer
            ' depends on the pair.
            Dim live = _GetValue(Globals.Controller._Type, ValueSelector.LiveValue)
            Dim pending = _GetValue(Globals.Controller._Type, ValueSelector.PendingValue)
            ' Rule: a live hGate may go on to a pending hGate or hGateDF; other live types need
            ' the pending type unchanged; a live NotDefined gives False. Example: live LeGate1
            ' with pending LeGate2 gives False.
            Select Case live
                Case PMAC_Commands.ControllerType.hGate
                    Select Case pending
                        Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                            Return True
                        Case PMAC_Commands.ControllerType.NotDefined, PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.SeGate
                            Return False
                        Case Else
                            Throw New NotImplementedException($"Unsupported controller type {pending}")
                    End Select

                Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.hGateDF, PMAC_Commands.ControllerType.SeGate
                    Return live = pending
                Case PMAC_Commands.ControllerType.NotDefined
                    Return False
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {live}")
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Selects which alarm polling layout GetAlarmMap reports for the current type.
    ''' </summary>
    Public Enum AlarmPollMap
        hGate8
        hGate16
        leGate1
        leGate2
    End Enum

    Public ReadOnly Property GetAlarmMap(selector As ValueSelector) As AlarmPollMap
        Get
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                    ' The bound is inclusive: 8 motors give hGate8, 9 motors give hGate16, using
                    ' the motor count from the same selector.
                    Return If(_GetValue(Globals.giMaxMotors, selector) <= 8, AlarmPollMap.hGate8, AlarmPollMap.hGate16)

                Case PMAC_Commands.ControllerType.LeGate1
                    Return AlarmPollMap.leGate1
                ' These three types share the leGate2 map; only LeGate1 gets its own.
                Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.SeGate
                    Return AlarmPollMap.leGate2

                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Chosen per type by GetCalibrationButtonLayout; all eGate types share Standard.
    ''' </summary>
    Public Enum CalibrationButtonLayout
        Standard
        hGate
        hGateDF
    End Enum

    Public ReadOnly Property GetCalibrationButtonLayout(selector As ValueSelector) As CalibrationButtonLayout
        Get
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.SeGate
                    Return CalibrationButtonLayout.Standard
                Case PMAC_Commands.ControllerType.hGate
                    Return CalibrationButtonLayout.hGate
                Case PMAC_Commands.ControllerType.hGateDF
                    Return CalibrationButtonLayout.hGateDF
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does not throw: every type other than hGateDF, NotDefined included, gives False.
    ''' </summary>
    Public ReadOnly Property HasFullFlowPosition(selector As ValueSelector) As Boolean
        Get
            Select Case _GetValue(Globals.Controller._Type, selector)
                Case PMAC_Commands.ControllerType.hGateDF
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Does not throw: every type other than hGate gives False, so hGateDF has no junction box
    ''' here.
    ''' </summary>
    Public ReadOnly Property HasJunctionBox(selector As ValueSelector) As Boolean
        Get
            Select Case _GetValue(Globals.Controller._Type, selector)
                Case PMAC_Commands.ControllerType.hGate
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' True for the eGate types and False for the hydraulic hGate types; unknown types throw.
    ''' </summary>
    Public ReadOnly Property HasMotorResolution(selector As ValueSelector) As Boolean
        Get
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.SeGate
                    Return True
                Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                    Return False
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    '  Hyrdraulic valve units of closure
    Public ReadOnly Property Ix69_MaximumValue(selector As ValueSelector) As Integer
        Get
            ' Fixed upper bound per controller type; SeGate has a limit of its own, separate from
            ' the LeGate family.
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                    Return 15000
                Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2
                    Return 32677
                Case PMAC_Commands.ControllerType.SeGate
                    Return 20048    ' why is se geate different from le gate ? 
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    '   Printed on many reports.
    Public ReadOnly Property Name(selector As ValueSelector) As String
        Get
            ' Goes through the shared GetName, so a NotDefined type yields an empty string here
            ' instead of an exception.
            Return GetName(_GetValue(Globals.Controller._Type, selector))
        End Get
    End Property


    ' Height, onset, hold position, slow close position, fast attack velocity
    '  need to define local rounding rules based on the controller type
    Public ReadOnly Property StdDecimalPlaces(selector As ValueSelector) As Integer
        Get
            ' if it has max increments per inch, then 2 decimal places is enough
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            ' The eGate family gets 3 places and the hGate family 2; StdSingleFormat builds on
            ' this value.
            Select Case controllerType
                Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.SeGate
                    Return 3
                Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                    Return 2
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pads "0." with '#' to a total length of 2 plus the decimal places: 3 places give "0.###" and
    ''' 2 give "0.##"; in .NET custom numeric formats '#' drops trailing zeros, so 1.50 prints as
    ''' 1.5.
    ''' </summary>
    Public ReadOnly Property StdSingleFormat(selector As ValueSelector) As String
        Get
            '   eGate and Le Gate
            Return "0.".PadRight(2 + StdDecimalPlaces(selector), "#"c)
        End Get
    End Property

    ''' <summary>
    ''' Returned by SupportedActuatorType; the split matches the hGate and eGate families.
    ''' </summary>
    Public Enum ActuatorType
        Hydraulic
        Motor
    End Enum

    ''' <summary>
    ''' eGate types drive motors and hGate types drive hydraulics; unknown types throw.
    ''' </summary>
    Public ReadOnly Property SupportedActuatorType(selector As ValueSelector) As ActuatorType
        Get
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.SeGate
                    Return ActuatorType.Motor
                Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                    Return ActuatorType.Hydraulic
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same split as SupportedActuatorType: only the hydraulic hGate types support boost.
    ''' </summary>
    Public ReadOnly Property SupportsBoost(selector As ValueSelector) As Boolean
        Get
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.SeGate
                    Return False
                Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                    Return True
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Again only the hydraulic hGate types report a hydraulic power unit.
    ''' </summary>
    Public ReadOnly Property SupportsHPU(selector As ValueSelector) As Boolean
        Get
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                    Return True
                Case PMAC_Commands.ControllerType.SeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.LeGate
                    Return False
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    Public ReadOnly Property SupportsPressureProfiling(selector As ValueSelector) As Boolean
        Get
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                ' hGateDF always supports profiling, LeGate only when enabled, and the rest never.
                Case PMAC_Commands.ControllerType.hGateDF
                    Return True
                Case PMAC_Commands.ControllerType.LeGate
                    ' LeGate depends on the UseAi setting, read through the same selector, so a
                    ' pending UseAi change shows up when the pending view is asked.
                    Return _GetValue(Globals.Controller.UseAi, selector)
                Case PMAC_Commands.ControllerType.SeGate, PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2
                    Return False
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    ' PID and PIDF are included in the term manual PID. 
    ' some controllers compute position error with values out of range. They compute a straight difference. Therefore requiring a fast attack.
    Public ReadOnly Property UsesManualPID(selector As ValueSelector) As Boolean
        Get
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                ' Only hGateDF; it also returns True from UsesPID, so both flags can be set at
                ' once.
                Case PMAC_Commands.ControllerType.hGateDF
                    Return True
                Case PMAC_Commands.ControllerType.SeGate, PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2, PMAC_Commands.ControllerType.LeGate
                    Return False
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    Public ReadOnly Property UsesPID(selector As ValueSelector) As Boolean
        Get
            Dim controllerType = _GetValue(Globals.Controller._Type, selector)
            Select Case controllerType
                ' Both hGate types use PID; every eGate type gives False.
                Case PMAC_Commands.ControllerType.hGate, PMAC_Commands.ControllerType.hGateDF
                    Return True
                Case PMAC_Commands.ControllerType.SeGate, PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2
                    Return False
                Case Else
                    Throw New NotImplementedException($"Unsupported controller type {controllerType}")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Shared and takes the type directly, so it works without an instance or a selector; the three
    ''' LeGate variants share one display name.
    ''' </summary>
    Public Shared Function GetName(type As PMAC_Commands.ControllerType) As String
        Select Case type
            Case PMAC_Commands.ControllerType.hGate
                Return "hGate"
            Case PMAC_Commands.ControllerType.hGateDF
                Return "hGate with Dynamic Feed"
            Case PMAC_Commands.ControllerType.LeGate, PMAC_Commands.ControllerType.LeGate1, PMAC_Commands.ControllerType.LeGate2
                Return "eGate for Servo"
            Case PMAC_Commands.ControllerType.SeGate
                Return "eGate for Stepper"
            ' Returns an empty string rather than throwing, so the name can be shown before a type
            ' is chosen.
            Case PMAC_Commands.ControllerType.NotDefined
                Return String.Empty
            Case Else
                Throw New NotImplementedException($"Unsupported controller type {type}")
        End Select
    End Function

    Public ReadOnly Property HasCurrent() As Boolean
        Get
            ' Always the live type; a pending change is ignored, and any other type gives False
            ' without throwing.
            Dim liveType = _GetValue(Globals.Controller._Type, ValueSelector.LiveValue)

            Return liveType = PMAC_Commands.ControllerType.LeGate1 OrElse
                   liveType = PMAC_Commands.ControllerType.LeGate2 OrElse
                   liveType = PMAC_Commands.ControllerType.LeGate
        End Get
    End Property

#End Region

#Region "Generic"

    ''' <summary>
    ''' LiveValue returns the value read from the device; any other selector returns the user's
    ''' uncommitted value. The IComparable constraint lets one helper serve the enum type, motor
    ''' counts and Boolean settings.
    ''' </summary>
    Private Shared Function _GetValue(Of T As IComparable)(variable As CommittableVar(Of T), selector As ValueSelector) As T
        If selector = ValueSelector.LiveValue Then
            Return variable.IoValue
        End If

        Return variable.PendingUserValue
    End Function

#End Region

#Region "Pressure Profiling Specific"


    ''' <summary>
    ''' Returns the shared global directly; no selector or controller type is involved.
    ''' </summary>
    Public ReadOnly Property PressureSeed As Integer
        Get
            Return Globals._a_xai
        End Get
    End Property

    Public Function GetZoneIndexForAiAndPosition(zoneNum As Integer) As Integer
        ' There are 8 zone per analog input pressure command.
        Dim baseZoneOffset = CInt(Math.Floor((zoneNum - 1) / 8) * 8)
        Return baseZoneOffset
    End Function

#End Region

End Class
