' Supplies minimum, maximum, default and binary settings for numeric input controls, keyed by a
' name stored in each control's Tag. The setup routines find the numeric inputs, optionally assign
' names to their Tags in order, then look each name up through _GetLimitsByName and copy the
' limits onto the control's numeric source. Each lookup rebuilds the whole limit table through
' _Map, searching the current controller type's table first and then the general NotDefined table.
' Because the table is rebuilt each time, limits derived from pending controller values reflect
' those values at the moment of setup. Globals.Controller must be populated before any of this
' runs, because building the table reads its parameters.
Imports RALBETO.Framework.Core
Imports obroRa.PMAC_Commands
Public Module NumericLimitsExtensions

#Region "Add keys here for NumericLimits.vb keys for PMAC_Property Database value"
    ''' <summary>
    ''' Key and lookup name of the time entry in the general table, which allows 0 to 60 with
    ''' default 2. Because it is a settable property, changing it before a lookup changes which name
    ''' finds that limit.
    ''' </summary>
    Public Property TimeLimit As String = "Time"

    ''' <summary>
    ''' The extended preload entry allows 0.25 to 3, against 0.25 to 0.5 for the plain preload entry
    ''' on the next line; both default to 0.25.
    ''' </summary>
    Public Property Extend_Max_Preload_Value As String = "JaldenexMaxPreloadValue"
    Public Property Max_Preload_Value As String = "MaxPreloadValue"
    ''' <summary>
    ''' These keys serve as both the dictionary key and the lookup name, so a control's Tag must
    ''' equal the property's current value to receive the limit.
    ''' </summary>
    Public Property Sp_speed As String = "SPSpeed"
    Public Property Sp_dest As String = "SPDest"
    ''' <summary>
    ''' Used for a limit of 0 to 255 with no default argument.
    ''' </summary>
    Public Property IPAddressLim As String = "IPAddress"
    Public Property PMCycleHistoryLim As String = "PMCycleHistory"

#End Region

    ''' <summary>
    ''' Get numeric limit for variable based at name.
    ''' This method come from Map List with current Controller.Type, if not
    ''' found, then will estimate with default controller
    ''' </summary>
    ''' <param name="variableName"></param>
    ''' <returns></returns>
    Public Function _GetLimitsByName(variableName As String) As NumericLimits
        ' Null or empty names return Nothing before the table is built, so controls with no Tag
        ' are skipped without reading controller state.
        If String.IsNullOrEmpty(variableName) Then
            Return Nothing
        End If
        ' Indexing by the current controller type throws KeyNotFoundException when that type has
        ' no table; only NotDefined and the six types added in _Map have one.
        Dim limits = _Map()(Globals.Controller._Type.IoValue)
        ' Matches on NumericLimits.Name rather than the dictionary key, because most keys are
        ' controller addresses while most names are readable labels. When nothing matches,
        ' FirstOrDefault yields an empty KeyValuePair whose Value is Nothing.
        Dim l2 = limits.FirstOrDefault(Function(v) v.Value.Name = variableName).Value
        ' The fallback calls _Map again and rebuilds every table, so a model entry wins over a
        ' general entry with the same name. Example: on an hGate controller "_Ix69" resolves to 0
        ' to 15000 with default 5000, not the general default of 15000.
        If l2 Is Nothing Then l2 = _Map()(ControllerType.NotDefined).FirstOrDefault(Function(v) v.Value.Name = variableName).Value
        Return l2
    End Function

    ''' <summary>
    ''' Performs NumericLimit assignments.
    ''' </summary>
    ''' <param name="controls"></param>
    <Runtime.CompilerServices.Extension>
    Public Sub SetupNumericLimits(controls As IEnumerable(Of Control))
        ' Only controls implementing INumericInput2 are visited; each one's Tag is the name passed
        ' to _GetLimitsByName, so a control without a matching name keeps its existing limits.
        For Each c In controls.Where(Function(control) TypeOf control Is INumericInput2)

            'Bind to Variable
            Dim lim As NumericLimits = _GetLimitsByName(c.Tag)
            ' A control is skipped, and the loop moves on, if no entry matches its Tag or if it
            ' does not also implement INumericSource.
            If lim Is Nothing Then Continue For
            Dim source = TryCast(c, INumericSource)
            If source Is Nothing Then Continue For
            Dim ni = TryCast(c, INumericInput2)
            If ni Is Nothing Then Return
            ' The control becomes its own numeric source, so the four values below are written
            ' onto the control itself.
            ni.NumericSource = source
            ni.NumericSource.MinValue = lim.MinValue
            ni.NumericSource.MaxValue = lim.MaxValue
            ni.NumericSource.DefaultValue = lim.DefaultValue
            ' IsBinary is set explicitly only for the DigitalIOValidValue entry in _Map.
            ni.NumericSource.IsBinary = lim.IsBinary

        Next
    End Sub

    ''' <summary>
    ''' Tags the numeric inputs under the given control with the given names in order, then applies
    ''' limits through the first overload; a Nothing control does nothing.
    ''' </summary>
    Public Sub SetupNumericLimits(control As Control, names As IEnumerable(Of String))
        If control Is Nothing Then Return

        ' Where is deferred, so this query is enumerated once here for tagging and again by the
        ' first overload, each time walking the result of ControlsHelpers.GetChildren.
        Dim controls = (ControlsHelpers.GetChildren(control)).Where(Function(c) TypeOf c Is INumericInput2)
        Dim en = controls.GetEnumerator()
        Dim ls = names.GetEnumerator()
        ' And, unlike AndAlso, calls both MoveNext methods each pass, and the loop stops once
        ' either runs out. Example: three inputs and two names tag the first two inputs; the third
        ' keeps whatever Tag it had, and extra names are ignored.
        While (en.MoveNext() And ls.MoveNext())
            en.Current.Tag = ls.Current
        End While
        ' Limits go to every numeric child, including ones whose Tag was set earlier rather than
        ' by this loop.
        SetupNumericLimits(controls)
    End Sub


#Region "Private Methods "

    ''' <summary>
    ''' Can be installed here all numeric variables from any project in the system.
    ''' </summary>
    ''' <returns></returns>
    Private _limitsByControllerType As Dictionary(Of ControllerType, Dictionary(Of String, NumericLimits))
    ''' <summary>
    ''' Builds the whole table from scratch on every call and replaces _limitsByControllerType with it. NotDefined holds
    ''' every entry; each model table holds only the few entries stated for that model.
    ''' Dictionary.Add throws ArgumentException on a repeated key, so keys within one table must be
    ''' distinct.
    ''' </summary>
    Private Function _Map() As Dictionary(Of ControllerType, Dictionary(Of String, NumericLimits))
        ' Because each call creates a new outer dictionary, a caller holding an earlier result
        ' keeps the old tables while the field points to the newest.
        _limitsByControllerType = New Dictionary(Of ControllerType, Dictionary(Of String, NumericLimits))
        Dim generalLimits As Dictionary(Of String, NumericLimits)
        Dim limits As Dictionary(Of String, NumericLimits)

        ' General table: entries are keyed by the parameter's PAddress where one exists, otherwise
        ' by the name string itself. Each entry also carries the readable name that
        ' _GetLimitsByName matches. The numbers that follow are the lower bound, upper bound and,
        ' when given, the default.
        limits = New Dictionary(Of String, NumericLimits)()
        limits.Add(Globals.Controller._max_home_accel.PAddress, New NumericLimits(Globals.Controller._max_home_accel.PAddress, "_max_home_accel", 5, 10, 5))
        limits.Add(Globals.Controller._home_accel_time.PAddress, New NumericLimits(Globals.Controller._home_accel_time.PAddress, "_home_accel_time", 5, 20, 10))
        limits.Add(Globals.Controller._max_pgm_vel_Ix16.PAddress, New NumericLimits(Globals.Controller._max_pgm_vel_Ix16.PAddress, "_max_pgm_vel_Ix16", 10, 85, 50))
        limits.Add(Globals.Controller._in_position_band.PAddress, New NumericLimits(Globals.Controller._in_position_band.PAddress, "_in_position_band", 0.01, 5, 0.05))
        limits.Add(Globals.Controller._wfe.PAddress, New NumericLimits(Globals.Controller._wfe.PAddress, "_wfe", 0, 5, 0))
        limits.Add(Globals.Controller._ffe.PAddress, New NumericLimits(Globals.Controller._ffe.PAddress, "_ffe", 0, 5, 0))
        limits.Add(Globals.Controller._Ix69.PAddress, New NumericLimits(Globals.Controller._Ix69.PAddress, "_Ix69", 0, 15000, 15000))
        limits.Add(Globals.Controller._Debounce_time.PAddress, New NumericLimits(Globals.Controller._Debounce_time.PAddress, "_Debounce_time", 0, 1, 0.5))
        limits.Add(Globals.Controller._home_search_vel.PAddress, New NumericLimits(Globals.Controller._home_search_vel.PAddress, "_home_search_vel", 1, 10, 5))
        limits.Add(Globals.Controller._home_closing_vel.PAddress, New NumericLimits(Globals.Controller._home_closing_vel.PAddress, "_home_closing_vel", 5, 50, 20))
        limits.Add(Globals.Controller._ExtendDataCollection.PAddress, New NumericLimits(Globals.Controller._ExtendDataCollection.PAddress, "_ExtendDataCollection", 0, 10, 1))
        limits.Add(Globals.Controller._pgm_accel_time.PAddress, New NumericLimits(Globals.Controller._pgm_accel_time.PAddress, "_pgm_accel_time", 5, 200, 10))
        limits.Add(Globals.Controller._open_close_speed.PAddress, New NumericLimits(Globals.Controller._open_close_speed.PAddress, "_open_close_speed", 5, 50, 20))
        limits.Add(Globals.Controller._Full_Flow_Position.PAddress, New NumericLimits(Globals.Controller._Full_Flow_Position.PAddress, "_Full_Flow_Position", 1, 15, 8))
        limits.Add(Globals.Controller._PID_time.PAddress, New NumericLimits(Globals.Controller._PID_time.PAddress, "_PID_time", 0.5, 30, 10))
        limits.Add(Globals.Controller._LED_Tol.PAddress, New NumericLimits(Globals.Controller._LED_Tol.PAddress, "_LED_Tol", 0.01, 5, 1))
        ' Gain entries use element (0, 0) of each two-dimensional parameter array, so one entry is
        ' keyed by that first element's address only.
        limits.Add(Globals.Controller._ss_P_Start(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_P_Start(0, 0).PAddress, "_ss_P_Start", 0.1, 500, 1.2))
        limits.Add(Globals.Controller._ss_I_Start(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_I_Start(0, 0).PAddress, "_ss_I_Start", 0, 500, 20))
        limits.Add(Globals.Controller._ss_D_Start(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_D_Start(0, 0).PAddress, "_ss_D_Start", 0, 500, 0))
        limits.Add(Globals.Controller._ss_P_End(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_P_End(0, 0).PAddress, "_ss_P_End", 0.1, 500, 1.2))
        limits.Add(Globals.Controller._ss_I_End(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_I_End(0, 0).PAddress, "_ss_I_End", 0, 500, 20))
        limits.Add(Globals.Controller._ss_D_End(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_D_End(0, 0).PAddress, "_ss_D_End", 0, 500, 0))
        limits.Add(Globals.Controller._nuGate_Manual_P.PAddress, New NumericLimits(Globals.Controller._nuGate_Manual_P.PAddress, "_nuGate_Manual_P", 0.1, 500, 1.2))
        limits.Add(Globals.Controller._nuGate_Manual_I.PAddress, New NumericLimits(Globals.Controller._nuGate_Manual_I.PAddress, "_nuGate_Manual_I", 0, 500, 20))
        limits.Add(Globals.Controller._nuGate_Manual_D.PAddress, New NumericLimits(Globals.Controller._nuGate_Manual_D.PAddress, "_nuGate_Manual_D", 0, 500, 0))
        ' Indexed parameters take element 0's address; other elements of these arrays get no
        ' general entry here.
        limits.Add(Globals.Controller._max_travel(0).PAddress, New NumericLimits(Globals.Controller._max_travel(0).PAddress, "_max_travel", 10, 20, 18))
        limits.Add(Globals.Controller._Sim_Cooling_Time.PAddress, New NumericLimits(Globals.Controller._Sim_Cooling_Time.PAddress, "_Sim_Cooling_Time", 0, 20, 0))
        limits.Add(Globals.Controller._Home_Current.PAddress, New NumericLimits(Globals.Controller._Home_Current.PAddress, "_Home_Current", 1.2, 3.5, 3))
        limits.Add(Globals.Controller._Sim_Inj_Time.PAddress, New NumericLimits(Globals.Controller._Sim_Inj_Time.PAddress, "_Sim_Inj_Time", 0.1, 20, 1))
        limits.Add(Globals.Controller._GatherRate.PAddress, New NumericLimits(Globals.Controller._GatherRate.PAddress, "_GatherRate", 0.01, 0.5, 0.2))
        limits.Add(Globals.Controller._set_SS_delay.PAddress, New NumericLimits(Globals.Controller._set_SS_delay.PAddress, "_set_SS_delay", 0, 100, 0))
        limits.Add(Globals.Controller._SetFEdelay.PAddress, New NumericLimits(Globals.Controller._SetFEdelay.PAddress, "_SetFEdelay", 0, 100, 0))
        limits.Add(Globals.Controller._Pressure_Following_P(0).PAddress, New NumericLimits(Globals.Controller._Pressure_Following_P(0).PAddress, "_Pressure_Following_P", 0.1, 500, 1))
        limits.Add(Globals.Controller._Pressure_Following_I(0).PAddress, New NumericLimits(Globals.Controller._Pressure_Following_I(0).PAddress, "_Pressure_Following_I", 0, 500, 10))
        limits.Add(Globals.Controller._Pressure_Following_D(0).PAddress, New NumericLimits(Globals.Controller._Pressure_Following_D(0).PAddress, "_Pressure_Following_D", 0, 500, 0))
        ' Stage velocity limits follow the pending program velocity: the upper bound is its
        ' pending value and the default is a third of it, rounded by Format to at most two
        ' decimals. Example: pending 50 gives 1 to 50 with default 16.67.
        limits.Add(Globals.Controller._ss_stage1_vel(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_stage1_vel(0, 0).PAddress, "_ss_stage1_vel", 1, CDbl(Globals.Controller._max_pgm_vel_Ix16.PendingUserValue), CDbl(Format(CSng(Globals.Controller._max_pgm_vel_Ix16.PendingUserValue) / 3, "0.##"))))
        limits.Add(Globals.Controller._ss_stage2_vel(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_stage2_vel(0, 0).PAddress, "_ss_stage2_vel", 1, CDbl(Globals.Controller._max_pgm_vel_Ix16.PendingUserValue), CDbl(Format(CSng(Globals.Controller._max_pgm_vel_Ix16.PendingUserValue) / 3, "0.##"))))

        limits.Add(Globals.Controller._ss_boost(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_boost(0, 0).PAddress, "_ss_boost", 0, 5000, 0))
        ' PositiveInfinity leaves the boost delay with no upper bound; NumberOfPlotsPerRow below
        ' does the same.
        limits.Add(Globals.Controller._ss_boost_delay(0, 0).PAddress, New NumericLimits(Globals.Controller._ss_boost_delay(0, 0).PAddress, "_ss_boost_delay", 0.1, Double.PositiveInfinity, 1))
        limits.Add("iMaxActiveFiles", New NumericLimits("iMaxActiveFiles", "iMaxActiveFiles", 10, 200, 50))
        limits.Add("iMaxArchiveFiles", New NumericLimits("iMaxArchiveFiles", "iMaxArchiveFiles", 100, 10000, 200))
        ' The span upper bound is the pending value of the first analog span, so it changes with
        ' that setting between lookups.
        limits.Add("_span", New NumericLimits("_span", "_span", 0, CDbl(Globals.GlobalAiObj._span(0).PendingUserValue), 500))
        limits.Add(TimeLimit, New NumericLimits(TimeLimit, TimeLimit, 0, 60, 2))
        limits.Add(Globals.Controller._move_started_delay.PAddress, New NumericLimits(Globals.Controller._move_started_delay.PAddress, "_move_started_delay", 0, 2, 0.5))
        limits.Add(Globals.Controller._move_started_band.PAddress, New NumericLimits(Globals.Controller._move_started_band.PAddress, "_move_started_band", 0, 5, 2))
        limits.Add("sngDetailCurrentMax", New NumericLimits("sngDetailCurrentMax", "sngDetailCurrentMax", -10, 10, 0))
        limits.Add("sngDetailCurrentMin", New NumericLimits("sngDetailCurrentMin", "sngDetailCurrentMin", -10, 10, 0))
        limits.Add("sngDetailFeMax", New NumericLimits("sngDetailFeMax", "sngDetailFeMax", -10, 10))
        limits.Add("sngDetailFeMin", New NumericLimits("sngDetailFeMin", "sngDetailFeMin", -10, 10))
        ' Both position plot entries share a lower bound of minus the pending travel plus five;
        ' with travel 18 the range is -23 to 10.
        limits.Add("sngDetailPosMax", New NumericLimits("sngDetailPosMax", "sngDetailPosMax", (Globals.Controller._max_travel(0).PendingUserValue + 5) * -1, 10))
        limits.Add("sngDetailPosMin", New NumericLimits("sngDetailPosMin", "sngDetailPosMin", (Globals.Controller._max_travel(0).PendingUserValue + 5) * -1, 10))
        limits.Add("sngDetailSpMax", New NumericLimits("sngDetailSpMax", "sngDetailSpMax", 1, 1000))
        limits.Add("sngDetailSpMin", New NumericLimits("sngDetailSpMin", "sngDetailSpMin", -10, 10))
        limits.Add("sngDetailVelMax", New NumericLimits("sngDetailVelMax", "sngDetailVelMax", -10, 110))
        limits.Add("sngPlotAIRealMaxRange", New NumericLimits("sngPlotAIRealMaxRange", "sngPlotAIRealMaxRange", -5000, 90000))
        limits.Add("sngPlotAIRealMinRange", New NumericLimits("sngPlotAIRealMinRange", "sngPlotAIRealMinRange", -5000, 90000))
        ' These upper bounds come from the counts _max_xai and _max_xdi; the digital count is
        ' multiplied by 16, so a count of 2 gives 1 to 32.
        limits.Add("_ss_cavityPressureID", New NumericLimits("_ss_cavityPressureID", "_ss_cavityPressureID", 1, _max_xai))
        limits.Add("DigitalIONumberMax", New NumericLimits("DigitalIONumberMax", "DigitalIONumberMax", 1, _max_xdi * 16))
        limits.Add(Extend_Max_Preload_Value, New NumericLimits(Extend_Max_Preload_Value, Extend_Max_Preload_Value, 0.25, 3, 0.25))
        limits.Add(Max_Preload_Value, New NumericLimits(Max_Preload_Value, Max_Preload_Value, 0.25, 0.5, 0.25))
        ' Limited to 0 or 1 and flagged binary through the object initializer.
        limits.Add("DigitalIOValidValue", New NumericLimits("DigitalIOValidValue", "DigitalIOValidValue", 0, 1) With {
            .IsBinary = True
        })
        limits.Add("ZoomHeight", New NumericLimits("ZoomHeight", "ZoomHeight", 10, 200))
        limits.Add("NumberOfPlotsPerRow", New NumericLimits("NumberOfPlotsPerRow", "NumberOfPlotsPerRow", 0, Double.PositiveInfinity))
        limits.Add("PlotOverlayNumberOfPlots", New NumericLimits("PlotOverlayNumberOfPlots", "PlotOverlayNumberOfPlots", 0, 100))

        limits.Add(Sp_dest, New NumericLimits(Sp_dest, Sp_dest, 0.25, 100, 50))
        limits.Add(Sp_speed, New NumericLimits(Sp_speed, Sp_speed, 1, 100, 20))
        limits.Add(IPAddressLim, New NumericLimits(IPAddressLim, IPAddressLim, 0, 255))
        limits.Add(PMCycleHistoryLim, New NumericLimits(PMCycleHistoryLim, PMCycleHistoryLim, 2, 100))


        ' giNumMotors is capped by giMaxMotors, while the per-motor loop below runs from 0 to
        ' giNumMotorsMinusOne.
        limits.Add("giNumMotors", New NumericLimits("giNumMotors", "giNumMotors", 1, giMaxMotors))
        limits.Add("_Max_Cycle_Time", New NumericLimits("_Max_Cycle_Time", "_Max_Cycle_Time", 1, 5000, 300))

        ' generalLimits and limits are the same dictionary here, so the per-motor entries below join the
        ' general table.
        generalLimits = limits

        ' Adds two entries per motor index, named by the PAddress itself, so a control's Tag must
        ' be that address. _ss_stage1_sop allows 0.1 up to half the pending stroke, defaulting to
        ' a quarter. _ss_move_to allows 0.01 up to the full stroke, defaulting to half. Example:
        ' stroke 10 gives 0.1 to 5 with default 2.5, and 0.01 to 10 with default 5.
        For li = 0 To giNumMotorsMinusOne
            generalLimits.Add(Globals.Controller._ss_stage1_sop(0, li).PAddress, New NumericLimits(Globals.Controller._ss_stage1_sop(0, li).PAddress, Globals.Controller._ss_stage1_sop(0, li).PAddress, 0.1, CDbl(Format(CSng(Globals.Controller._stroke(li).PendingUserValue) / 2, "0.##")), CDbl(Format(CSng(Globals.Controller._stroke(li).PendingUserValue) / 4, "0.##"))))
            generalLimits.Add(Globals.Controller._ss_move_to(0, li).PAddress, New NumericLimits(Globals.Controller._ss_move_to(0, li).PAddress, Globals.Controller._ss_move_to(0, li).PAddress, 0.01, CDbl(Globals.Controller._stroke(li).PendingUserValue), CDbl(Format(CSng(Globals.Controller._stroke(li).PendingUserValue) / 2, "0.##"))))
        Next

        ' NotDefined holds the general table and is the fallback searched when the current type's
        ' table has no matching name.
        _limitsByControllerType.Add(ControllerType.NotDefined, generalLimits)

        ' Each model table repeats six general names with model values, so lookups of these names
        ' on that model never reach the fallback. hGate raises the program velocity ceiling to 100
        ' and lowers the _Ix69 default to 5000.
        limits = New Dictionary(Of String, NumericLimits)() From {
                    {Globals.Controller._max_pgm_vel_Ix16.PAddress, New NumericLimits(Globals.Controller._max_pgm_vel_Ix16.PAddress, "_max_pgm_vel_Ix16", 10, 100, 50)},
                    {Globals.Controller._in_position_band.PAddress, New NumericLimits(Globals.Controller._in_position_band.PAddress, "_in_position_band", 0.01, 5, 0.05)},
                    {Globals.Controller._wfe.PAddress, New NumericLimits(Globals.Controller._wfe.PAddress, "_wfe", 0, 5, 0)},
                    {Globals.Controller._ffe.PAddress, New NumericLimits(Globals.Controller._ffe.PAddress, "_ffe", 0, 5, 0)},
                    {Globals.Controller._Ix69.PAddress, New NumericLimits(Globals.Controller._Ix69.PAddress, "_Ix69", 0, 15000, 5000)},
                    {Globals.Controller._max_travel(0).PAddress, New NumericLimits(Globals.Controller._max_travel(0).PAddress, "_max_travel", 10, 20, 18)}
                }
        _limitsByControllerType.Add(ControllerType.hGate, limits)

        ' hGateDF differs from hGate only in _Ix69, whose lower bound rises to 1000, and in
        ' _max_travel, whose default becomes 20.
        limits = New Dictionary(Of String, NumericLimits)() From {
                    {Globals.Controller._max_pgm_vel_Ix16.PAddress, New NumericLimits(Globals.Controller._max_pgm_vel_Ix16.PAddress, "_max_pgm_vel_Ix16", 10, 100, 50)},
                    {Globals.Controller._in_position_band.PAddress, New NumericLimits(Globals.Controller._in_position_band.PAddress, "_in_position_band", 0.01, 5, 0.05)},
                    {Globals.Controller._wfe.PAddress, New NumericLimits(Globals.Controller._wfe.PAddress, "_wfe", 0, 5, 0)},
                    {Globals.Controller._ffe.PAddress, New NumericLimits(Globals.Controller._ffe.PAddress, "_ffe", 0, 5, 0)},
                    {Globals.Controller._Ix69.PAddress, New NumericLimits(Globals.Controller._Ix69.PAddress, "_Ix69", 1000, 15000, 5000)},
                    {Globals.Controller._max_travel(0).PAddress, New NumericLimits(Globals.Controller._max_travel(0).PAddress, "_max_travel", 10, 20, 20)}
                }
        _limitsByControllerType.Add(ControllerType.hGateDF, limits)


        ' LeGate1 keeps the general velocity ceiling of 85, defaults _wfe to 1, extends _Ix69 to
        ' 28000 and lowers the minimum travel to 5.
        limits = New Dictionary(Of String, NumericLimits)() From {
                    {Globals.Controller._max_pgm_vel_Ix16.PAddress, New NumericLimits(Globals.Controller._max_pgm_vel_Ix16.PAddress, "_max_pgm_vel_Ix16", 10, 85, 50)},
                    {Globals.Controller._in_position_band.PAddress, New NumericLimits(Globals.Controller._in_position_band.PAddress, "_in_position_band", 0.01, 5, 0.05)},
                    {Globals.Controller._wfe.PAddress, New NumericLimits(Globals.Controller._wfe.PAddress, "_wfe", 0, 5, 1)},
                    {Globals.Controller._ffe.PAddress, New NumericLimits(Globals.Controller._ffe.PAddress, "_ffe", 0, 5, 0)},
                    {Globals.Controller._Ix69.PAddress, New NumericLimits(Globals.Controller._Ix69.PAddress, "_Ix69", 1000, 28000, 28000)},
                    {Globals.Controller._max_travel(0).PAddress, New NumericLimits(Globals.Controller._max_travel(0).PAddress, "_max_travel", 5, 20, 18)}
                }

        _limitsByControllerType.Add(ControllerType.LeGate1, limits)

        limits = New Dictionary(Of String, NumericLimits)() From {
                    {Globals.Controller._max_pgm_vel_Ix16.PAddress, New NumericLimits(Globals.Controller._max_pgm_vel_Ix16.PAddress, "_max_pgm_vel_Ix16", 10, 85, 50)},
                    {Globals.Controller._in_position_band.PAddress, New NumericLimits(Globals.Controller._in_position_band.PAddress, "_in_position_band", 0.01, 5, 0.05)},
                    {Globals.Controller._wfe.PAddress, New NumericLimits(Globals.Controller._wfe.PAddress, "_wfe", 0, 5, 1)},
                    {Globals.Controller._ffe.PAddress, New NumericLimits(Globals.Controller._ffe.PAddress, "_ffe", 0, 5, 0)},
                    {Globals.Controller._Ix69.PAddress, New NumericLimits(Globals.Controller._Ix69.PAddress, "_Ix69", 1000, 28000, 28000)},
                    {Globals.Controller._max_travel(0).PAddress, New NumericLimits(Globals.Controller._max_travel(0).PAddress, "_max_travel", 5, 20, 18)}
        }

        ' LeGate2 holds the same values as LeGate1, in its own dictionary.
        _limitsByControllerType.Add(ControllerType.LeGate2, limits)

        ' LeGate matches LeGate1 except that _max_travel may reach 24.
        limits = New Dictionary(Of String, NumericLimits)() From {
                    {Globals.Controller._max_pgm_vel_Ix16.PAddress, New NumericLimits(Globals.Controller._max_pgm_vel_Ix16.PAddress, "_max_pgm_vel_Ix16", 10, 85, 50)},
                    {Globals.Controller._in_position_band.PAddress, New NumericLimits(Globals.Controller._in_position_band.PAddress, "_in_position_band", 0.01, 5, 0.05)},
                    {Globals.Controller._wfe.PAddress, New NumericLimits(Globals.Controller._wfe.PAddress, "_wfe", 0, 5, 1)},
                    {Globals.Controller._ffe.PAddress, New NumericLimits(Globals.Controller._ffe.PAddress, "_ffe", 0, 5, 0)},
                    {Globals.Controller._Ix69.PAddress, New NumericLimits(Globals.Controller._Ix69.PAddress, "_Ix69", 1000, 28000, 28000)},
                    {Globals.Controller._max_travel(0).PAddress, New NumericLimits(Globals.Controller._max_travel(0).PAddress, "_max_travel", 5, 24, 18)}
        }

        _limitsByControllerType.Add(ControllerType.LeGate, limits)

        ' SeGate follows LeGate1 except for _Ix69, which is limited to 1000 to 15000 with default
        ' 15000.
        limits = New Dictionary(Of String, NumericLimits)() From {
                    {Globals.Controller._max_pgm_vel_Ix16.PAddress, New NumericLimits(Globals.Controller._max_pgm_vel_Ix16.PAddress, "_max_pgm_vel_Ix16", 10, 85, 50)},
                    {Globals.Controller._in_position_band.PAddress, New NumericLimits(Globals.Controller._in_position_band.PAddress, "_in_position_band", 0.01, 5, 0.05)},
                    {Globals.Controller._wfe.PAddress, New NumericLimits(Globals.Controller._wfe.PAddress, "_wfe", 0, 5, 1)},
                    {Globals.Controller._ffe.PAddress, New NumericLimits(Globals.Controller._ffe.PAddress, "_ffe", 0, 5, 0)},
                    {Globals.Controller._Ix69.PAddress, New NumericLimits(Globals.Controller._Ix69.PAddress, "_Ix69", 1000, 15000, 15000)},
                    {Globals.Controller._max_travel(0).PAddress, New NumericLimits(Globals.Controller._max_travel(0).PAddress, "_max_travel", 5, 20, 18)}
        }
        _limitsByControllerType.Add(ControllerType.SeGate, limits)


        ' The field is both stored and returned; each caller in this module indexes the result at
        ' once, so every lookup pays for the full build.
        Return _limitsByControllerType

    End Function


#End Region

End Module
