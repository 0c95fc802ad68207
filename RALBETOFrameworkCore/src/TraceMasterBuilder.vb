''' <summary>
''' Groups the traces of several captures by key so they can be merged into one master capture. The
''' constructor fixes the set of keys from the root capture's traces and adds the root's own traces.
''' AddPlottingCapture then checks each further capture against the root and appends its traces to
''' the matching groups. MakeMergedDictionary merges each group into a single trace, and
''' MakeMasterProfile copies those merged traces into a value-free copy of the root. The root is
''' never put in the used-captures list, which holds only the captures added after construction.
''' </summary>
Public Class TraceMasterBuilder

    'the result
    Private _plottingTraceGroups As Dictionary(Of Tuple(Of Integer, String), List(Of PlottingTrace))

    'store as we go, lazy evaluation
    Private _plottingCapturesThatWereUsed As List(Of PlottingCapture)
    Private _plottingCaptureRoot As PlottingCapture

    Public Sub New(plottingCaptureRoot As PlottingCapture)

        _plottingCaptureRoot = plottingCaptureRoot

        _plottingCapturesThatWereUsed = New List(Of PlottingCapture)

        _plottingTraceGroups = New Dictionary(Of Tuple(Of Integer, String), List(Of PlottingTrace))

        For Each trace As PlottingTrace In plottingCaptureRoot.GetPlottingTraces()
            ' Creates one empty group per root trace key, and a repeated key simply resets the
            ' same group.
            _plottingTraceGroups(trace.Key) = New List(Of PlottingTrace)()
        Next

        AddCaptureToTraceGroups(plottingCaptureRoot)

    End Sub

    Public ReadOnly Property PlottingCapturesThatWereUsed As IEnumerable(Of PlottingCapture)
        Get
            Return _plottingCapturesThatWereUsed
        End Get
    End Property

    Public ReadOnly Property PlottingCaptureRoot As PlottingCapture
        Get
            Return _plottingCaptureRoot
        End Get
    End Property

    Public ReadOnly Property PlottingTraceGroups As IEnumerable(Of List(Of PlottingTrace))
        Get
            Return _plottingTraceGroups.Values
        End Get
    End Property

    Public Sub AddPlottingCapture(plottingCapture As PlottingCapture)

        ' The check throws on a mismatch instead of returning False, so a bad capture aborts the
        ' caller and neither the groups nor the used list change.
        If (CheckIfPlottingCaptureCanBeAdded(plottingCapture)) Then
            AddCaptureToTraceGroups(plottingCapture)
            _plottingCapturesThatWereUsed.Add(plottingCapture)
        End If

    End Sub

    Public Function CheckIfPlottingCaptureCanBeAdded(plottingCapture As PlottingCapture) As Boolean

        ' CanBeMergedWith returns an empty string when the captures match and a message otherwise;
        ' that message becomes the exception text.
        Dim errorMessage As String = TraceMasterProfileBuilderExt.CanBeMergedWith(_plottingCaptureRoot, plottingCapture)

        If errorMessage <> String.Empty Then
            Throw New Exception(errorMessage)
        End If

        Return True

    End Function

    Private Sub AddCaptureToTraceGroups(plottingCapture As PlottingCapture)

        For Each trace In plottingCapture.GetPlottingTraces()
            ' Keys come only from the root, so a trace whose key the root lacks makes this indexer
            ' throw KeyNotFoundException.
            _plottingTraceGroups(trace.Key).Add(trace)
        Next

    End Sub

    Public Function MakeMergedDictionary() As Dictionary(Of Tuple(Of Integer, String), PlottingTrace)

        Dim masterProfileDictionary As Dictionary(Of Tuple(Of Integer, String), PlottingTrace) =
            New Dictionary(Of Tuple(Of Integer, String), PlottingTrace)

        For Each plottingTraceGroup In _plottingTraceGroups
            masterProfileDictionary(plottingTraceGroup.Key) = plottingTraceGroup.Value.Merge()
        Next

        Return masterProfileDictionary

    End Function

    Public Function MakeMasterProfile(timeStamp As String) As PlottingCapture
        ' Starts from a copy of the root without values, so the master keeps the root's zones and
        ' traces. Each trace, looked up by zone number and name, is then filled from the merged
        ' result.
        Dim masterProfile As PlottingCapture = _plottingCaptureRoot.CopyButNoValues(timeStamp)
        masterProfile.Cycle = "0"

        Dim masterProfileDictionary As Dictionary(Of Tuple(Of Integer, String), PlottingTrace) = MakeMergedDictionary()

        For Each entry In masterProfileDictionary

            Dim trace As PlottingTrace = masterProfile(entry.Key.Item1)(entry.Key.Item2)

            trace.Values = entry.Value.Values
            ' Cycle was just set to "0", so every master trace gets cycle 0.
            trace.Cycle = CInt(masterProfile.Cycle)
            trace.Units = entry.Value.Units
            trace.SampleRate = entry.Value.SampleRate
            trace.Description = entry.Value.Description
            trace.Dependents = entry.Value.Dependents
            trace.ID = entry.Value.ID
            trace.StartOffset = entry.Value.StartOffset
            trace.IsMandatory = entry.Value.IsMandatory
        Next

        Return masterProfile

    End Function

End Class
