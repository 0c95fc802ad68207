Imports System.Configuration
Imports System.IO
Imports RALBETO.Framework.Core
Imports Splat
Imports Xunit

''' <summary>
''' Each test gets its own temporary folder, created in the constructor and deleted with its
''' contents in Dispose.
''' </summary>
Public Class RunDataTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>
    ''' A minimal settings class that gives SettingsSvc only the date format that trace file names
    ''' are built with.
    ''' </summary>
    Private Class TraceSettings
        Inherits ApplicationSettingsBase

        <UserScopedSetting, DefaultSettingValue("ddd dd-MM-yyyy HH-mm-ss")>
        Public ReadOnly Property TraceFileDateFormat As String
            Get
                Return CStr(Me("TraceFileDateFormat"))
            End Get
        End Property
    End Class

    Public Sub New()
        Directory.CreateDirectory(_folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>
    ''' Builds a capture with two zones. Zone 1 holds a Position trace of the given values, with
    ''' NumberOfSamples set to their count. Zone -1 holds an Analog Input trace with dependents, a
    ''' profile point, and its index, ID and mandatory flag set, so a round trip covers those
    ''' fields.
    ''' </summary>
    Private Shared Function _Capture(fileName As String, pressureUnit As String, ParamArray values As Double()) As PlottingCapture
        Dim capture As New PlottingCapture With {.FileName = fileName, .Cycle = "12", .TimeStamp = "now", .PressureUnit = pressureUnit, .SampleRate = 0.001, .NumberOfSamples = values.Length}
        Dim zone As New PlottingZone(1, 0, "Pin 1")
        Dim trace As New PlottingTrace("Position", 0.001, 12, 1, "")
        trace.Values.AddRange(values)
        zone.Plots.Add(trace)
        Dim ai As New PlottingTrace("Analog Input", 0.001, 12, -1, "BAR") With {.Index = 2, .ID = 5, .IsMandatory = True}
        ai.Dependents.AddRange({1, 3})
        ai.ProfileValues.Add(New PointF(0.5F, 100.0F))
        capture.Zones.Add(zone)
        capture.Zones.Add(New PlottingZone(-1, -1, ""))
        ' Zone(-1) finds the zone by its number, not by its position in Zones.
        capture.Zone(-1).Plots.Add(ai)
        Return capture
    End Function

    <Fact>
    Public Sub ACaptureWrittenAsJsonReadsBackTheSame()
        Dim path = IO.Path.Combine(_folder, "capture.json")
        Dim written = _Capture("capture.json", "BAR", 1.5, 2.5, 3.5)
        ' Plot holds an arbitrary object; it reads back as Nothing, while the whole-capture
        ' comparison below still holds.
        written.Zone(1).Plots(0).Plot = New Object()

        DataSerializer.Save(written, path, DataSerializerType.Json)
        Dim read = DataSerializer.Read(Of PlottingCapture)(path)

        Assert.Equal(written, read)
        Assert.Equal({1, -1}, read.Zones.Select(Function(z) z.ZoneNumber))
        ' The Position trace is looked up in zone 1 under the name "Position (1)".
        Assert.Equal({1.5, 2.5, 3.5}, read(1)("Position (1)").Values)
        Dim ai = read(-1).Plots.Single()
        Assert.Equal({1, 3}, ai.Dependents)
        Assert.Equal(New PointF(0.5F, 100.0F), ai.ProfileValues.Single())
        ' ZoneNumber -1 and Cycle 12 come from the trace's constructor arguments, not from the
        ' capture's Cycle string.
        Assert.Equal(("BAR", 2, 5, True, -1, 12), (ai.Units, ai.Index, ai.ID, ai.IsMandatory, ai.ZoneNumber, ai.Cycle))
        Assert.Null(read(1).Plots(0).Plot)
    End Sub

    <Fact>
    Public Sub TheTraceFileNameIsReadBackByThePeek()
        Dim settingsSvc As ISettingsSvc = New SettingsSvc(True, New TraceSettings(), Nothing)
        ' The registration stays in Splat's locator after the test, since nothing here removes it.
        Locator.CurrentMutable.RegisterConstant(settingsSvc, GetType(ISettingsSvc))

        Dim path = PlottingCaptureExt.TraceFilePathAndName(settingsSvc, _folder, "Recipe A", 42)
        Dim peek = PlotFilePeek.ReadFile(path)

        Assert.Equal("Recipe A", peek.Name)
        Assert.Equal(42, peek.CycleNumber)
        ' FileDate lies within a minute of now because the name is stamped with the current time,
        ' in TraceFileDateFormat's form, when it is built.
        Assert.InRange(peek.FileDate, Now.AddMinutes(-1), Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub TheTraceMasterAveragesTheCapturesAndRefusesOtherUnits()
        ' The master is a sample-wise mean over the shorter capture: (1+3)/2=2, (2+4)/2=3,
        ' (3+5)/2=4. The second capture's fourth sample, 6, is dropped, and the master gets the
        ' given stamp and cycle "0".
        Dim master = TraceMasterProfileBuilderExt.MakeTraceMaster(New List(Of PlottingCapture) From {_Capture("a", "BAR", 1, 2, 3), _Capture("b", "BAR", 3, 4, 5, 6)}, "stamp")

        Assert.Equal({2.0, 3.0, 4.0}, master(1)("Position (1)").Values)
        Assert.Equal(("stamp", "0"), (master.TimeStamp, master.Cycle))
        ' CanBeMergedWith returns a message naming the file of the capture whose pressure unit
        ' differs, here "c".
        Assert.Equal(String.Format(LanguageI18N.I18N_pressureUnitsDoNotMatch, "c"),
                     TraceMasterProfileBuilderExt.CanBeMergedWith(_Capture("a", "BAR", 1), _Capture("c", "PSI", 1)))
        ' A single capture is refused with an exception.
        Assert.Throws(Of Exception)(Sub() TraceMasterProfileBuilderExt.MakeTraceMaster(New List(Of PlottingCapture) From {_Capture("a", "BAR", 1)}, "stamp"))
    End Sub

    <Fact>
    Public Sub TheRmsAgainstAMasterThatEndsAtASampleOrHasNoSamplesIsComputed()
        Dim capture As New TimeSeries(0, 1, {1.0, 2.0, 3.0, 4.0})

        ' The expected 0.5 agrees with holding the master's last value 3 against the capture's
        ' fourth value 4: sqrt((0+0+0+1)/4)=0.5. A master with no samples gives 0 instead of
        ' failing.
        Assert.Equal(0.5, capture.RMS(New TimeSeries(0, 1, {1.0, 2.0, 3.0}), 0, 10), 6)
        Assert.Equal(0.0, capture.RMS(New TimeSeries(0, 1, New Double() {}), 0, 10))
    End Sub

    <Fact>
    Public Sub ATypedTraceMasterNameIsCheckedWhereTheMasterIsSaved()
        Dim settingsSvc As ISettingsSvc = New SettingsSvc(True, New TraceSettings(), Nothing)
        Dim info = TraceMasterFileInfo.Initialize()
        info.TraceMasterFolderRootPath = _folder
        info.TraceMasterFileNameVariablePart = "Mold A"

        ' The checked path lies in the same folder as info.FullFilePath(). It ends with the typed
        ' name between dots, a seven-digit zero field and .json.
        Dim checkedPath = settingsSvc.FullTraceMasterFilePathForVariableNamePart(info, "Mold A")

        Assert.Equal(Path.GetDirectoryName(info.FullFilePath()), Path.GetDirectoryName(checkedPath))
        Assert.EndsWith(".Mold A.0000000.json", checkedPath)
    End Sub
End Class
