' Classifies sequencer items. The Item enum names each trigger, move, delay, velocity,
' sensitivity, preset and boost entry, and ToClass groups them into ItemClass values, which
' ItemsOfClass uses to list the items of one class. FromMovement and FromStartEvent translate
' StepSequencer move and trigger types into Items, and ToString gives a localized label for
' trigger items. IsConfigurationValid checks an item against the current controller, machine and
' active setup, either for one motor or, with the default -1, across all motors.
Imports RALBETO.Framework.Core

Public Module SSE

    ''' <summary>
    ''' A segment is the 1 or more items it takes to describe a step.
    ''' ie. "Use Temperature, and Move To a value of 2" requires 2 steps.
    ''' A step describes Temperature (or More Generally one sub piece of a segment)
    ''' </summary>
    Public Enum ItemClass
        ''' <summary>Something that can detect a motor has started moving.</summary>
        Trigger = 0
        ''' <summary>Used to Pause motion to Allow "Is has Stopped" detectors to work.</summary>
        Delay = 1
        ''' <summary>Describes motor Movement.</summary>
        Move = 2

        ''' <summary>Used to describe accelerations.</summary>
        Velocity = 3

        ''' <summary>Describes a custom profile.</summary>
        Sensitivity = 4

        ''' <summary>specifies that a motor is used as a preset.</summary>
        Preset = 5

        Boost = 6
        None = 7
    End Enum

    ''' <summary>
    ''' Values are not contiguous: 8, 17, 20 and 25 are unused and None is -1, so an Item cannot
    ''' serve as a dense array index.
    ''' </summary>
    Public Enum Item
        None = -1
        ' trigger stuff
        MC = 0
        SOI = 1
        EOI = 2
        SP = 3
        Timer = 4
        MoveTo = 5
        FullyClosed = 6
        FullyOpened = 7
        SlowVelocity2 = 9
        Temperature = 10
        Pressure = 11
        LowSensitivity = 12
        MediumSensitivity = 13
        HighSensitivity = 14
        MO = 15
        SOP = 16
        PreProfile = 18
        Pre_Set1 = 19
        Pre_Set2 = 21
        Pre_Set3 = 22
        Pre_Set4 = 23
        Pre_Set5 = 24
        SlowVelocity1 = 26
        CustomSensitivity = 27
        Boost = 28
        FullFlow = 29
        DigitalIn = 30
    End Enum

    ''' <summary>
    ''' Only trigger items and PreProfile get a label, and MC and MO share the mold-clamped text.
    ''' Every other item, Temperature included, returns an empty string. As a module function it
    ''' takes the Item as an argument rather than overriding Object.ToString.
    ''' </summary>
    Public Function ToString(ByVal value As Item) As String
        Select Case value
            Case Item.MC, Item.MO
                Return LanguageI18N.I18N_MoldClamped
            Case Item.SOI
                Return LanguageI18N.I18N_startOfInjection
            Case Item.EOI
                Return LanguageI18N.I18N_endOfInjection
            Case Item.SP
                Return LanguageI18N.I18N_ScrewPosition
            Case Item.DigitalIn
                Return LanguageI18N.I18N_ExtraDigitalInputs
            Case Item.SOP
                Return LanguageI18N.I18N_Abbreviation_SOP
            Case Item.Pressure
                Return LanguageI18N.I18N_Pressure
            Case Item.PreProfile
                Return LanguageI18N.I18N_ExtraAnalogInputs
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Gets the corresponding Item that can generate the trigger
    ''' </summary>
    ''' <param name="movementType"></param>
    ''' <returns></returns>
    Public Function FromMovement(ByVal movementType As StepSequencer.MoveToType) As Item
        ' Maps each movement kind to its Move-class Item. Any MoveToType not listed yields
        ' Item.None rather than an error, unlike FromStartEvent.
        Select Case movementType
            Case StepSequencer.MoveToType.MOVE_Full_Flow
                Return Item.FullFlow
            Case StepSequencer.MoveToType.MOVE_CLOSED
                Return Item.FullyClosed
            Case StepSequencer.MoveToType.MOVE_OPENED
                Return Item.FullyOpened
            Case StepSequencer.MoveToType.MOVE_TO
                Return Item.MoveTo
            Case StepSequencer.MoveToType.PRE_PROFILE
                Return Item.PreProfile
            Case Else
                Return Item.None
        End Select
    End Function

    ''' <summary>
    ''' Refer to corresponding MoveTriggerType
    ''' </summary>
    Public Function FromStartEvent(moveTriggerType As StepSequencer.MoveTriggerType) As Item
        ' Passing no AiObject makes the ExtraAi case fall back to Item.Pressure without reading
        ' any analog configuration.
        Return FromStartEvent(moveTriggerType, Nothing, 0)
    End Function

    ''' <summary>
    ''' Refer to corresponding MoveTriggerType
    ''' </summary>
    Public Function FromStartEvent(moveTriggerType As StepSequencer.MoveTriggerType, aiObj As AiObject, cavityPressureID As Integer) As Item
        ' Unlisted trigger types throw ArgumentException, so each MoveTriggerType in use needs a
        ' case here. Both injection switch-over types map to the single SOP item.
        Select Case moveTriggerType
            Case StepSequencer.MoveTriggerType.SOI1_ON
                Return Item.SOI
            Case StepSequencer.MoveTriggerType.SOI1_OFF
                Return Item.EOI
            Case StepSequencer.MoveTriggerType.MC_ON
                Return Item.MC
            Case StepSequencer.MoveTriggerType.MC_OFF
                Return Item.MO
            Case StepSequencer.MoveTriggerType.DigitalIn
                Return Item.DigitalIn
            Case StepSequencer.MoveTriggerType.ExtraAi
                If aiObj Is Nothing Then
                    Return Item.Pressure
                Else
                    ' The unit set on the cavity pressure input decides between Pressure and
                    ' Temperature. NotUsed gives no trigger, and any other unit throws.
                    Dim index As Integer = aiObj.GetAnalogIndexFromID(cavityPressureID)
                    ' cavityPressureID is turned into a slot index of aiObj's _Type collection,
                    ' and that slot's pending user value is read as an AiType.
                    Select Case CType(aiObj._Type(index).PendingUserValue, AiObject.AiType)
                        Case AiObject.AiType.NotUsed : Return Item.None
                        Case AiObject.AiType.Pressure : Return Item.Pressure
                        Case AiObject.AiType.Temperature : Return Item.Temperature
                        Case Else : Throw New NotImplementedException
                    End Select
                End If
            Case StepSequencer.MoveTriggerType.IMMEDIATELY, StepSequencer.MoveTriggerType.None
                Return Item.None
            Case StepSequencer.MoveTriggerType.SP1
                Return Item.SP
            Case StepSequencer.MoveTriggerType.SwitchOverPointForInj1, StepSequencer.MoveTriggerType.SwitchOverPointForInj2
                Return Item.SOP
            Case Else
                Throw New ArgumentException()
        End Select
    End Function

    ''' <summary>
    ''' With iMotor = -1 the checks look at all motors together. With a motor index they use that
    ''' motor's zone assignment value, 1 or 2, which matches the groups ZoneAssignmentToInj(1) and
    ''' ZoneAssignmentToInj(2) count in the all-motors form.
    ''' </summary>
    Public Function IsConfigurationValid(ByVal item As Item, Optional ByVal iMotor As Integer = -1) As Boolean
        Select Case item
            Case Item.MC, Item.MO
                ' Both mold-clamp triggers depend only on the mold_clamp_enabled flag.
                Return Globals.Controller.mold_clamp_enabled.PendingUserValue

            Case Item.Pressure
                ' With no active setup, Pressure is reported as valid without checking the
                ' hardware.
                If Globals.gActiveSetup Is Nothing Then Return True
                ' VB's And and Or evaluate both sides here. The result needs an analog input
                ' defined, plus either UseAi or an analog input on a motor.
                Return Globals.Controller.Capabilities.HasAnalogInputDefined(ValueSelector.PendingValue) And (Globals.Controller.UseAi.PendingUserValue Or Globals.Controller.Capabilities.HasMotorAnalogInput(ValueSelector.PendingValue))

            Case Item.DigitalIn
                Return Globals.Controller.Capabilities.SupportsDigitalInput(ValueSelector.PendingValue) And Globals.Controller.UseXdi.PendingUserValue

            Case Item.Temperature
                ' A missing global AI object gives False instead of throwing.
                Return If(Globals.GlobalAiObj IsNot Nothing, Globals.GlobalAiObj.HasTemperature, False)

            Case Item.SOP
                ' As with Pressure, no active setup means valid.
                If Globals.gActiveSetup Is Nothing Then Return True

                If Not iMotor = -1 Then
                    ' A motor on zone 1 needs the setup's extra signal type to be SOP_Only. Any
                    ' other zone needs SOP_Stage_1 and injection 2 enabled.
                    If Globals.Controller._ZoneAssignment(iMotor).PendingUserValue = 1 Then
                        Return (Globals.gActiveSetup.AdditionalIMMSignalType.PendingUserValue = eAddIMMSignalType.SOP_Only)
                    Else
                        Return (Globals.gActiveSetup.AdditionalIMMSignalType.PendingUserValue = eAddIMMSignalType.SOP_Stage_1) And Globals.Controller.inj_2_enabled.PendingUserValue
                    End If
                Else
                    ' Without a motor, either SOP signal type is enough. Example: SOP_Stage_1 with
                    ' inj_2_enabled false passes here, yet fails for a motor whose zone is not 1.
                    Return (Globals.gActiveSetup.AdditionalIMMSignalType.PendingUserValue = eAddIMMSignalType.SOP_Only) Or (Globals.gActiveSetup.AdditionalIMMSignalType.PendingUserValue = eAddIMMSignalType.SOP_Stage_1)
                End If

            Case Item.SP, Item.Pre_Set1, Item.Pre_Set2, Item.Pre_Set3, Item.Pre_Set4, Item.Pre_Set5
                If Not iMotor = -1 Then
                    ' A zone-1 motor needs screw 0's analog input. A zone-2 motor needs screw 1's
                    ' analog input and injection 2 enabled. A motor in any other zone fails.
                    Return (Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue And (Globals.Controller._ZoneAssignment(iMotor).PendingUserValue = 1)) Or (Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue And Globals.Controller.inj_2_enabled.PendingUserValue And (Globals.Controller._ZoneAssignment(iMotor).PendingUserValue = 2))
                Else
                    ' Screw 0 counts only if every motor (giNumMotors) is assigned to injection 1,
                    ' while screw 1 counts if at least one motor is on injection 2. Example: with
                    ' 4 motors, 3 on unit 1 and 1 on unit 2, only the screw 1 branch can pass.
                    Return (Globals.Imm._ScrewData(0).AnalogInputInstalled.PendingUserValue And (Globals.Controller.ZoneAssignmentToInj(1).Count = Globals.giNumMotors)) Or (Globals.Imm._ScrewData(1).AnalogInputInstalled.PendingUserValue And Globals.Controller.inj_2_enabled.PendingUserValue And (Globals.Controller.ZoneAssignmentToInj(2).Count > 0))
                End If

            Case Item.SOI, Item.EOI
                If Not iMotor = -1 Then
                    ' Zone 1 always qualifies, and zone 2 qualifies only with injection 2 enabled.
                    Return (Globals.Controller._ZoneAssignment(iMotor).PendingUserValue = 1) Or (Globals.Controller.inj_2_enabled.PendingUserValue And Globals.Controller._ZoneAssignment(iMotor).PendingUserValue = 2)
                Else
                    ' Same zone rule as the screw-position check above, without requiring any
                    ' screw analog input.
                    Return (Globals.Controller.ZoneAssignmentToInj(1).Count = Globals.giNumMotors) Or (Globals.Controller.inj_2_enabled.PendingUserValue And (Globals.Controller.ZoneAssignmentToInj(2).Count > 0))
                End If

            Case Item.LowSensitivity, Item.MediumSensitivity, Item.HighSensitivity, Item.CustomSensitivity
                ' All four sensitivity levels depend on the single UsesPID capability.
                Return Globals.Controller.Capabilities.UsesPID(ValueSelector.PendingValue)

            Case Item.PreProfile
                ' PreProfile and Boost query the capabilities with ValueSelector.LiveValue, while
                ' the other checks use PendingValue.
                Return Globals.Controller.Capabilities.SupportsPressureProfiling(ValueSelector.LiveValue)

            Case Item.Boost
                Return Globals.Controller.Capabilities.SupportsBoost(ValueSelector.LiveValue)

            Case Item.FullFlow
                Return Globals.Controller.Capabilities.HasFullFlowPosition(ValueSelector.PendingValue)

            ' Timer, MoveTo, FullyClosed, FullyOpened, both slow velocities and None fall through
            ' to True.
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Returns True for PreProfile and for the MC, MO, SOI, EOI and SOP triggers. Every other item
    ''' gives False.
    ''' </summary>
    Public Function IsUsedOnce(ByVal item As Item) As Boolean
        Select Case item
            Case Item.PreProfile
                Return True
            Case Item.MC, Item.MO, Item.SOI, Item.EOI, Item.SOP
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Builds the list by passing every Item through ToClass. Enum.GetValues orders members by
    ''' their unsigned bit pattern, so None (-1) comes last. For example,
    ''' ItemsOfClass(ItemClass.Move) returns MoveTo, FullyClosed, FullyOpened, PreProfile and
    ''' FullFlow (5, 6, 7, 18, 29).
    ''' </summary>
    Public Function ItemsOfClass(ByVal itemClass As ItemClass) As Item()
        Dim items As New List(Of Item)
        Dim itemValues As Item() = System.Enum.GetValues(GetType(Item))
        For Each i In itemValues
            If ToClass(i) = itemClass Then
                items.Add(i)
            End If
        Next
        Return items.ToArray
    End Function

    ''' <summary>
    ''' Each current Item member has a case, so ItemsOfClass never reaches the ArgumentException. A
    ''' member added without a case would make ItemsOfClass throw for every class.
    ''' </summary>
    Public Function ToClass(ByVal item As Item) As ItemClass
        Select Case item
            Case Item.MC, Item.SOI, Item.EOI, Item.SP, Item.DigitalIn,
                Item.Pressure, Item.Temperature, Item.MO, Item.SOP
                Return ItemClass.Trigger
            Case Item.Timer
                Return ItemClass.Delay
            Case Item.MoveTo, Item.FullyClosed, Item.FullyOpened,
                Item.FullFlow, Item.PreProfile
                Return ItemClass.Move
            Case Item.None
                Return ItemClass.None
            Case Item.SlowVelocity1, Item.SlowVelocity2
                Return ItemClass.Velocity
            Case Item.Pre_Set1, Item.Pre_Set2, Item.Pre_Set3, Item.Pre_Set4, Item.Pre_Set5
                Return ItemClass.Preset
            Case Item.LowSensitivity, Item.MediumSensitivity, Item.HighSensitivity, Item.CustomSensitivity
                Return ItemClass.Sensitivity
            Case Item.Boost
                Return ItemClass.Boost
            Case Else
                Throw New ArgumentException
        End Select
    End Function

End Module
