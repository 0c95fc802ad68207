Imports System.Xml.Serialization
Imports Newtonsoft.Json

''' <summary>
''' The run data of one cycle: its zones, each with its traces. The main program writes one of
''' these a cycle as a JSON file (&lt;date&gt;.&lt;recipe&gt;.&lt;cycle&gt;.json); the run-data viewer
''' and the trace master read them back. Zone 0 holds the traces of no zone (start of injection,
''' screw positions), zone -1 the analog inputs, zones 1 and up the motors.
''' </summary>
Public Class PlottingCapture
    Public Property FileName As String
    Public Property Cycle As String
    Public Property TimeStamp As String
    Public Property PressureUnit As String
    Public Property SampleRate As Double
    Public Property NumberOfSamples As Integer
    Public Property Zones As New List(Of PlottingZone)

    ''' <summary>
    ''' The zone with that number, or Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(zoneNumber As Integer) As PlottingZone
        Get
            Return Zone(zoneNumber)
        End Get
    End Property

    Public Function Zone(zoneNumber As Integer) As PlottingZone
        Return Zones.FirstOrDefault(Function(z) z.ZoneNumber = zoneNumber)
    End Function

    <JsonIgnore, XmlIgnore>
    Public ReadOnly Property LargestZoneIndex As Integer
        Get
            Return If(Zones.Count = 0, 0, Zones.Max(Function(z) z.ZoneNumber))
        End Get
    End Property

    ''' <summary>
    ''' The zones a trace master is made of: all but the analog inputs (zone -1), whose traces
    ''' depend on the inputs set up at the time.
    ''' </summary>
    <JsonIgnore, XmlIgnore>
    Public ReadOnly Property PlottingZonesForTraceMaster As IEnumerable(Of PlottingZone)
        Get
            Return Zones.Where(Function(z) z.ZoneNumber >= 0)
        End Get
    End Property

    Public Function GetPlottingTraces() As IEnumerable(Of PlottingTrace)
        Return Zones.SelectMany(Function(z) z.Plots)
    End Function

    ''' <summary>
    ''' A copy with the same zones and traces whose Values are empty.
    ''' </summary>
    Public Function CopyButNoValues(timeStamp As String) As PlottingCapture
        Return New PlottingCapture With {
            .FileName = FileName, .Cycle = Cycle, .TimeStamp = timeStamp, .PressureUnit = PressureUnit,
            .SampleRate = SampleRate, .NumberOfSamples = NumberOfSamples,
            .Zones = Zones.Select(Function(z) New PlottingZone(z.ZoneNumber, z.MotorNumber, z.Description) With {
                                      .Plots = z.Plots.Select(Function(p) p.CopyButNoValues()).ToList()}).ToList()}
    End Function

    ''' <summary>
    ''' Two captures are the same when they come from the same file of the same cycle.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim other = TryCast(obj, PlottingCapture)
        Return other IsNot Nothing AndAlso other.FileName = FileName AndAlso other.Cycle = Cycle AndAlso other.TimeStamp = TimeStamp
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return $"{FileName}|{Cycle}|{TimeStamp}".GetHashCode()
    End Function
End Class

Public Class PlottingZone
    Public Property ZoneNumber As Integer
    Public Property MotorNumber As Integer = -1
    Public Property Description As String
    Public Property Plots As New List(Of PlottingTrace)

    Public Sub New()
    End Sub

    Public Sub New(zoneNumber As Integer, motorNumber As Integer, description As String)
        Me.ZoneNumber = zoneNumber
        Me.MotorNumber = motorNumber
        Me.Description = description
    End Sub

    ''' <summary>
    ''' The trace with that DetailedName, or Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(detailedName As String) As PlottingTrace
        Get
            Return Plots.FirstOrDefault(Function(p) p.DetailedName = detailedName)
        End Get
    End Property
End Class

''' <summary>
''' One trace of a cycle: Values sampled every SampleRate seconds from StartOffset.
''' </summary>
Public Class PlottingTrace
    Implements ITimeSeries

    Public Property Name As String
    Public Property Description As String
    Public Property Units As String
    Public Property Cycle As Integer
    Public Property ZoneNumber As Integer
    ''' <summary>The analog input's number; -1 for other traces.</summary>
    Public Property Index As Integer = -1
    Public Property ID As Integer
    Public Property IsMandatory As Boolean
    Public Property SampleRate As Double Implements ITimeSeries.SampleRate
    Public Property StartOffset As Double Implements ITimeSeries.StartOffset
    Public Property Values As New List(Of Double) Implements ITimeSeries.Values
    Public Property ProfileValues As New List(Of PointF)
    ''' <summary>The motors (zones) an analog input belongs to.</summary>
    Public Property Dependents As New List(Of Integer)

    ''' <summary>
    ''' The plot the viewer draws this trace with (a WaveformPlot); not stored.
    ''' </summary>
    <JsonIgnore, XmlIgnore>
    Public Property Plot As Object

    Public Sub New()
    End Sub

    Public Sub New(name As String, sampleRate As Double, cycle As Integer, zoneNumber As Integer, units As String)
        Me.Name = name
        Me.SampleRate = sampleRate
        Me.Cycle = cycle
        Me.ZoneNumber = zoneNumber
        Me.Units = units
    End Sub

    ''' <summary>
    ''' The name that tells the trace apart from every other of its capture.
    ''' </summary>
    <JsonIgnore, XmlIgnore>
    Public ReadOnly Property DetailedName As String
        Get
            Return If(Index >= 0, $"{Name} {Index} ({ZoneNumber})", $"{Name} ({ZoneNumber})")
        End Get
    End Property

    ''' <summary>
    ''' The same trace in other captures has the same key.
    ''' </summary>
    <JsonIgnore, XmlIgnore>
    Public ReadOnly Property Key As Tuple(Of Integer, String)
        Get
            Return Tuple.Create(ZoneNumber, DetailedName)
        End Get
    End Property

    <JsonIgnore, XmlIgnore>
    Public ReadOnly Property ScaledMin As Double
        Get
            Return If(Values.Count = 0, 0, Values.Min())
        End Get
    End Property

    <JsonIgnore, XmlIgnore>
    Public ReadOnly Property ScaledMax As Double
        Get
            Return If(Values.Count = 0, 0, Values.Max())
        End Get
    End Property

    Public Function CopyButNoValues() As PlottingTrace
        Dim copy = CType(MemberwiseClone(), PlottingTrace)
        copy.Values = New List(Of Double)
        copy.ProfileValues = New List(Of PointF)(ProfileValues)
        copy.Dependents = New List(Of Integer)(Dependents)
        copy.Plot = Nothing
        Return copy
    End Function

    ''' <summary>
    ''' A copy whose values (and profile) are converted from one pressure unit to another.
    ''' </summary>
    Public Function PressureConvert(fromUnit As Globals.PressureUnit, toUnit As Globals.PressureUnit) As PlottingTrace
        Dim factor As Double = 1
        If fromUnit = Globals.PressureUnit.PSI AndAlso toUnit = Globals.PressureUnit.BAR Then factor = Globals.PSIToBAR
        If fromUnit = Globals.PressureUnit.BAR AndAlso toUnit = Globals.PressureUnit.PSI Then factor = Globals.BARToPSI
        Dim copy = CopyButNoValues()
        copy.Values = Values.Select(Function(v) v * factor).ToList()
        copy.ProfileValues = ProfileValues.Select(Function(p) New PointF(p.X, CSng(p.Y * factor))).ToList()
        copy.Units = toUnit.ToString()
        Return copy
    End Function
End Class
