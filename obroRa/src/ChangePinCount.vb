' Changes the number of active motors and keeps the related settings consistent. ReducePins
' disables the motors above the new count, marks their analog inputs unused, then lowers the
' count. IncreasePins raises the count first, then grows the mold map and process monitoring, sets
' up analog inputs, and copies settings into the new motors. Both commit every pending variable
' and clear the RMS file only after all pending edits are made.
Imports RALBETO.Framework.Core

Public Module ChangePinCount

    Public Sub ReducePins(pinCount As Integer)

        ' Loops over the indices being removed; for example, going from 8 motors to 6 disables
        ' motors 6 and 7.
        For iScrew As Integer = pinCount To CInt(Globals.giNumMotors) - 1
            Globals.Controller._enabled(iScrew).PendingUserValue = False
            If Globals.Controller.Capabilities.HasMotorAnalogInput(ValueSelector.PendingValue) Then
                Globals.GlobalAiObj._type(Globals.GlobalAiObj.GetMotorAiIndex(iScrew)).PendingUserValue = AiObject.AiType.NotUsed
            End If
        Next

        Globals.giNumMotors.Initialize(pinCount)
        CommittableVarBase.Commit()
        PmShare.ClearPmRmsFile()
    End Sub

    Public Sub IncreasePins(pinCount As Integer)
        ' fromIndex is the old count and toIndex the last new index; for example, going from 4 to
        ' 6 gives new motors 4 and 5.
        Dim fromIndex As Integer = Globals.giNumMotors
        Dim toIndex As Integer = pinCount - 1

        ' The count is raised before the mold map and process monitoring are resized from the old
        ' count to the new one.
        Globals.giNumMotors.Initialize(pinCount)
        Globals.gActiveSetup.ChangeMoldMapPinCount(fromIndex, pinCount)
        Globals.gActiveSetup.ProcessMonitoring.ChangeMotorCount(fromIndex, pinCount)
        If Globals.Controller.Capabilities.HasMotorAnalogInput(ValueSelector.PendingValue) Then
            For iScrew As Integer = fromIndex To toIndex
                ' Descriptions are one-based, so motor index 4 is labelled "5".
                Globals.GlobalAiObj._description(iScrew).PendingValue = $"{(iScrew + 1)}"
                Globals.GlobalAiObj._type(Globals.GlobalAiObj.GetMotorAiIndex(iScrew)).PendingUserValue = AiObject.AiType.Pressure
            Next

        End If
        _SetDefault(fromIndex, toIndex)

        CommittableVarBase.Commit()
        PmShare.ClearPmRmsFile()
    End Sub

    Private Sub _SetDefault(fromID As Integer, toId As Integer)
        ' The template for the new motors is the first enabled existing motor; if none is enabled,
        ' motor 0 is used.
        Dim meanIndex As Integer = 0
        For i As Integer = 0 To fromID - 1
            If Globals.Controller._enabled(i).PendingUserValue = True Then
                meanIndex = i
                Exit For
            End If
        Next
        For i As Integer = fromID To toId
            ' Default sequences are set first; the loop below then overwrites each new motor's
            ' settings with the template's.
            Globals.Controller.SetToDefaultSequence(i)
        Next
        For i As Integer = fromID To toId
            ' New motors start disabled, whatever the template's state.
            Globals.Controller._enabled(i).PendingUserValue = False
            Globals.Controller._closed_pos(i).PendingUserValue = Globals.Controller._closed_pos(meanIndex).PendingUserValue
            Globals.Controller._control_mode(i).PendingUserValue = Globals.Controller._control_mode(meanIndex).PendingUserValue
            Globals.Controller._stroke(i).PendingUserValue = Globals.Controller._stroke(meanIndex).PendingUserValue
            Globals.Controller._valve_type(i).PendingUserValue = Globals.Controller._valve_type(meanIndex).PendingUserValue
            Globals.Controller._ZoneAssignment(i).PendingUserValue = Globals.Controller._ZoneAssignment(meanIndex).PendingUserValue
            Globals.Controller._motor_index(i).PendingUserValue = Globals.Controller._motor_index(meanIndex).PendingUserValue
            Globals.Controller._max_travel(i).PendingUserValue = Globals.Controller._max_travel(meanIndex).PendingUserValue
            Globals.Controller._cnts_per_mm(i).PendingUserValue = Globals.Controller._cnts_per_mm(meanIndex).PendingUserValue
            Globals.Controller._Pressure_Following_D(i).PendingUserValue = Globals.Controller._Pressure_Following_D(meanIndex).PendingUserValue
            Globals.Controller._Pressure_Following_I(i).PendingUserValue = Globals.Controller._Pressure_Following_I(meanIndex).PendingUserValue
            Globals.Controller._Pressure_Following_P(i).PendingUserValue = Globals.Controller._Pressure_Following_P(meanIndex).PendingUserValue
            Globals.Controller._PinType(i).PendingUserValue = Globals.Controller._PinType(meanIndex).PendingUserValue
            Dim limits As NumericLimits = NumericLimitsExtensions._GetLimitsByName(NumericLimitsExtensions.Max_Preload_Value)
            ' Preload is set from the default value of the Max_Preload_Value limit, converted to
            ' text and parsed back as a Single.
            Globals.Controller._pre_load(i).PendingUserValue = Single.Parse(limits.DefaultValue.ToString())
            ' Clears the new motor's pressure profile.
            Globals.Controller.PressureProfiles.Clear(i)
        Next

    End Sub
End Module
