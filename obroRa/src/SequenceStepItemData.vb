' Maps each sequence step item to its display data: an icon and, for steps that take values,
' parallel arrays of prompt text, unit and decimal places. A shared constructor fills a static
' dictionary once, and the Lookup property reads from it. Items built with the single-argument
' constructor carry Nothing in all three arrays, so callers must check for Nothing before reading
' values.
Imports RALBETO.Framework.Core

Public Class SequenceStepItemData

    ''' <summary>
    ''' Icon for the step, taken from the project resources.
    ''' </summary>
    Public ReadOnly Image As Image
    ''' <summary>
    ''' ValuePrompts, ValueUnits and DecimalPlaces are parallel by index. For Boost, index 0 is the
    ''' Boost prompt in Percent with 0 decimals, and index 1 is the time prompt in Second with 3
    ''' decimals.
    ''' </summary>
    Public ReadOnly ValuePrompts() As String
    Public ReadOnly ValueUnits() As CoreEnum.StdUnitsEnum
    Public ReadOnly DecimalPlaces() As Integer
    Private Shared ReadOnly _lookup As Dictionary(Of SSE.Item, SequenceStepItemData)
    ''' <summary>
    ''' Uses the Dictionary indexer, so an item that was never added throws KeyNotFoundException
    ''' instead of returning Nothing.
    ''' </summary>
    Public Shared ReadOnly Property Lookup(item As SSE.Item) As SequenceStepItemData
        Get
            Return _lookup.Item(item)
        End Get
    End Property

    ''' <summary>
    ''' For steps that show only an icon; all three value arrays are left as Nothing.
    ''' </summary>
    Public Sub New(image As Image)
        Me.New(image, Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Stores the array references as given and does not check their lengths, so each caller must
    ''' pass arrays of equal length that line up by index.
    ''' </summary>
    Public Sub New(image As Image, valuePrompts() As String, valueUnits() As CoreEnum.StdUnitsEnum, decimalPlaces() As Integer)
        Me.Image = image
        Me.ValuePrompts = valuePrompts
        Me.ValueUnits = valueUnits
        Me.DecimalPlaces = decimalPlaces
    End Sub

    ''' <summary>
    ''' Runs once, before the class is first used. Dictionary.Add throws ArgumentException on a
    ''' duplicate key, so each item may appear only once here. An exception at this point leaves the
    ''' whole type unusable through a TypeInitializationException.
    ''' </summary>
    Shared Sub New()
        _lookup = New Dictionary(Of SSE.Item, SequenceStepItemData)
        _lookup.Add(SSE.Item.Boost, New SequenceStepItemData(My.Resources.BoostIcon, {LanguageI18N.I18N_Boost, LanguageI18N.I18N_TimeSec}, {CoreEnum.StdUnitsEnum.Percent, CoreEnum.StdUnitsEnum.Second}, {0, 3})) '#Resource (Boost icon)#
        _lookup.Add(SSE.Item.CustomSensitivity, New SequenceStepItemData(My.Resources._50sqCustomSensitivity)) '#Resource (Custom sensitivity icon)#
        _lookup.Add(SSE.Item.EOI, New SequenceStepItemData(My.Resources._50sqEOI)) '#Resource (EOI icon)#
        _lookup.Add(SSE.Item.FullyClosed, New SequenceStepItemData(My.Resources.blk32sqFullyClosed)) '#Resource (Fully closed icon)#
        _lookup.Add(SSE.Item.FullyOpened, New SequenceStepItemData(My.Resources.blk32sqFullyOpened)) '#Resource (Fully open icon)#
        _lookup.Add(SSE.Item.HighSensitivity, New SequenceStepItemData(My.Resources._50sqHighSensitivity)) '#Resource (High sensitivity icon)#
        _lookup.Add(SSE.Item.LowSensitivity, New SequenceStepItemData(My.Resources._50sqLowSensitivity)) '#Resource (Low sensitivity icon)#
        _lookup.Add(SSE.Item.MC, New SequenceStepItemData(My.Resources._50sqMC)) '#Resource (MC icon)#
        _lookup.Add(SSE.Item.MediumSensitivity, New SequenceStepItemData(My.Resources._50sqMediumSensitivity)) '#Resource (Medium sensitivity icon)#
        _lookup.Add(SSE.Item.MO, New SequenceStepItemData(My.Resources._50sqMO)) '#Resource (MO icon)#
        ' Both values are signed integers shown with no decimals.
        _lookup.Add(SSE.Item.DigitalIn, New SequenceStepItemData(My.Resources.Digital_IO_NoOutlineSmall, {LanguageI18N.I18N_DigitalIONumber, LanguageI18N.I18N_DigitalIOValue}, {CoreEnum.StdUnitsEnum.SignedInteger, CoreEnum.StdUnitsEnum.SignedInteger}, {0, 0})) '#Resource (Digital in/out icon)#
        _lookup.Add(SSE.Item.MoveTo, New SequenceStepItemData(My.Resources._50sqMoveTo, {LanguageI18N.I18N_DistanceWithUnits}, {CoreEnum.StdUnitsEnum.Millimeter}, {2})) '#Resource (Move to icon)#
        _lookup.Add(SSE.Item.Pre_Set1, New SequenceStepItemData(My.Resources.blk32sqSlowOpeningSP)) '#Resource (Pre-set icon)#
        _lookup.Add(SSE.Item.Pre_Set2, New SequenceStepItemData(My.Resources.blk32sqReducedStrokeSP)) '#Resource (Pre-set icon)#
        _lookup.Add(SSE.Item.Pre_Set3, New SequenceStepItemData(My.Resources.blk32sqProgressiveFillSP)) '#Resource (Pre-set icon)#
        _lookup.Add(SSE.Item.Pre_Set4, New SequenceStepItemData(My.Resources.blk32sqPackLaterSP)) '#Resource (Pre-set icon)#
        _lookup.Add(SSE.Item.Pre_Set5, New SequenceStepItemData(My.Resources.blk32sqPreFillandSlowOpeningSP)) '#Resource (Pre-set icon)#
        _lookup.Add(SSE.Item.PreProfile, New SequenceStepItemData(My.Resources.blk100sqPressureProfile)) '#Resource (Pressure/temperature profile watch step icon)#
        ' The second value is a sensor ID, with no unit and 0 decimals, so it is shown as a plain
        ' whole number next to the pressure.
        _lookup.Add(SSE.Item.Pressure, New SequenceStepItemData(My.Resources.blk100sqPressure, {LanguageI18N.I18N_PressureWithUnits, LanguageI18N.I18N_SensorID}, {CoreEnum.StdUnitsEnum.BarGauge, CoreEnum.StdUnitsEnum.None}, {2, 0})) '#Resource (Pressure icon)#
        _lookup.Add(SSE.Item.SlowVelocity1, New SequenceStepItemData(My.Resources._50sqOneStageVel, {LanguageI18N.I18N_SlowVelocityWithUnits}, {CoreEnum.StdUnitsEnum.MillimeterPerSecond}, {2})) '#Resource (Slow velocity 1 icon)#
        ' Two values, a velocity and a distance, each with 2 decimals; SlowVelocity1 above takes
        ' only the velocity.
        _lookup.Add(SSE.Item.SlowVelocity2, New SequenceStepItemData(My.Resources._50sqTwoStageVel, {LanguageI18N.I18N_SlowVelocityWithUnits, LanguageI18N.I18N_DistanceWithUnits}, {CoreEnum.StdUnitsEnum.MillimeterPerSecond, CoreEnum.StdUnitsEnum.Millimeter}, {2, 2})) '#Resource (Slow velocity 2 icon)#
        _lookup.Add(SSE.Item.SOI, New SequenceStepItemData(My.Resources._50sqSOI)) '#Resource (SOI icon)#
        _lookup.Add(SSE.Item.SOP, New SequenceStepItemData(My.Resources.blk32sqSOP)) '#Resource (Start open profile icon)#
        _lookup.Add(SSE.Item.SP, New SequenceStepItemData(My.Resources._50sqSP, {LanguageI18N.I18N_ScrewPositionWithUnits}, {CoreEnum.StdUnitsEnum.Millimeter}, {2})) '#Resource (SP icon)#
        ' Follows the same two-value layout as Pressure, with the sensor ID second.
        _lookup.Add(SSE.Item.Temperature, New SequenceStepItemData(My.Resources.blk100sqTemperature, {LanguageI18N.I18N_TemperatureWithUnits, LanguageI18N.I18N_SensorID}, {CoreEnum.StdUnitsEnum.DegreeCelsius, CoreEnum.StdUnitsEnum.None}, {2, 0})) '#Resource (Temperature icon)#
        _lookup.Add(SSE.Item.Timer, New SequenceStepItemData(My.Resources._50sqDelay, {LanguageI18N.I18N_DelayWithUnits}, {CoreEnum.StdUnitsEnum.Second}, {2})) '#Resource (Delay icon)#
        _lookup.Add(SSE.Item.FullFlow, New SequenceStepItemData(My.Resources._50sqFF)) '#Resource (Full Flow icon)#
    End Sub
End Class
