' Keeps a rolling history of per-cycle tolerance results, grouped by monitor type and motor, both
' in memory and in a tab-separated file. PmRmsFile owns the file and a PmRmsSeriesCol. Each
' appended cycle goes into the collection first and is then written to the file, after which
' Truncate rewrites the file to the most recent cycles once it has grown past the target plus a
' margin. Loading reads the whole file, sorts it by cycle number and replays it into a new
' collection. Callers then ask the collection for the last TargetSize values or flags of one
' monitor type and motor.
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.CoreEnum

Public Module PM_Extensions
    <Runtime.CompilerServices.Extension>
    Public Function ToDisplayString(end_time As PM_EndTime) As String
        ' Maps each enum value to its localized label; any other value throws ArgumentException.
        Select Case end_time
            Case PM_EndTime.EndOfProfile
                Return LanguageI18N.I18N_endOfProfile
            Case PM_EndTime.EOI
                Return LanguageI18N.I18N_endOfInjection
            Case PM_EndTime.FixedTime
                Return LanguageI18N.I18N_fixedTime
            Case Else
                Throw New ArgumentException()
        End Select
    End Function
    <Runtime.CompilerServices.Extension>
    Public Function ToDisplayString(monitor_type As PM_MotorParam) As String
        Select Case monitor_type
            Case PM_MotorParam.PinPosition
                Return LanguageI18N.I18N_pinPos
            Case PM_MotorParam.PressureControl
                Return LanguageI18N.I18N_pressureControl
            Case Else
                Throw New ArgumentException()
        End Select
    End Function
    <Runtime.CompilerServices.Extension>
    Public Function ToToleranceColor(time_series As List(Of ITimeSeries), rms As Double, threshold As Double) As Color
        If time_series.Count > 0 Then
            Return Color.Red
        End If
        If rms < threshold / 2 Then
            Return Color.Green
        End If
        Return Color.Yellow
    End Function
End Module

Public Class PmRmsSeriesCol
    ''' <summary>
    ''' Starts at Integer.MaxValue so the first LastCycleNumber assignment lowers it; afterwards it
    ''' holds the smallest cycle number ever set and never rises.
    ''' </summary>
    Dim _firstCycle As Integer = Integer.MaxValue
    ''' <summary>
    ''' Monitor type, then motor id, then tolerance results in the order they were added.
    ''' </summary>
    Dim _timeSeriesDict As New Dictionary(Of PM_MonitorType, Dictionary(Of Integer, List(Of Double)))
    ''' <summary>
    ''' Parallel to _timeSeriesDict: AddPmCycleData appends to both together, so equal indices
    ''' belong to the same cycle.
    ''' </summary>
    Dim _outOfToleranceDict As New Dictionary(Of PM_MonitorType, Dictionary(Of Integer, List(Of Boolean)))
    Sub New(target_size As Integer)
        _targetSize = target_size
    End Sub

#Region "Properties"

    ReadOnly Property FirstCycle As Integer
        Get
            Return _firstCycle
        End Get
    End Property
    Private _lastCycleNumber As Integer
    Property LastCycleNumber As Integer
        Get
            Return _lastCycleNumber
        End Get
        Set(value As Integer)
            _lastCycleNumber = value
            ' Because data is added in ascending cycle order, the first cycle added becomes
            ' FirstCycle.
            If value < _firstCycle Then
                _firstCycle = value
            End If
        End Set
    End Property
    Private _targetSize As Integer
    ReadOnly Property TargetSize As Integer
        Get
            Return _targetSize
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Creates the nested dictionaries and lists on demand; there is no duplicate check, so the
    ''' same cycle added twice is stored twice.
    ''' </summary>
    Sub AddPmCycleData(pmcd As PmCycleData)
        LastCycleNumber = pmcd.CycleNumber
        If Not _timeSeriesDict.ContainsKey(pmcd.PlottingTraceName) Then
            _timeSeriesDict(pmcd.PlottingTraceName) = New Dictionary(Of Integer, List(Of Double))
        End If
        Dim seriesCol = _timeSeriesDict(pmcd.PlottingTraceName)
        If Not seriesCol.ContainsKey(pmcd.MotorId) Then
            seriesCol(pmcd.MotorId) = New List(Of Double)
        End If
        seriesCol(pmcd.MotorId).Add(pmcd.ToleranceResult)
        If Not _outOfToleranceDict.ContainsKey(pmcd.PlottingTraceName) Then
            _outOfToleranceDict(pmcd.PlottingTraceName) = New Dictionary(Of Integer, List(Of Boolean))
        End If
        With _outOfToleranceDict(pmcd.PlottingTraceName)
            If Not .ContainsKey(pmcd.MotorId) Then
                .Item(pmcd.MotorId) = New List(Of Boolean)
            End If
            .Item(pmcd.MotorId).Add(pmcd.OutOfTolerance)
        End With
    End Sub

    ''' <summary>
    ''' Indexes the motor's values from the collection-wide FirstCycle in steps of 1 and keeps the
    ''' last TargetSize of them; an unknown key gives an empty series, and any exception gives
    ''' Nothing.
    ''' </summary>
    Function GetTimeSeries(plotting_trace_name As PM_MonitorType, motorNum As Integer) As ITimeSeries
        Try
            Dim values As New List(Of Double)
            If _timeSeriesDict.ContainsKey(plotting_trace_name) Then
                With _timeSeriesDict(plotting_trace_name)

                    If .ContainsKey(motorNum) Then
                        values = .Item(motorNum)
                    End If
                End With
            End If
            Dim timeSeries As New TimeSeries(Me.FirstCycle, 1, values)
            Return timeSeries.GetLastNValues(Me.TargetSize)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Function AnyOutOfTolerance(pmMonitorType As PM_MonitorType, motorNum As Integer) As Boolean
        Try
            ' True if any of the last TargetSize flags is set; a missing monitor type or motor
            ' raises KeyNotFoundException, which is turned into False.
            Return _outOfToleranceDict.Item(pmMonitorType).Item(motorNum).LastN(Me.TargetSize).Where(Function(r) r).Any
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function LastOutOfTolerance(pmMonitorType As PM_MonitorType, motorNum As Integer) As Boolean
        Try
            ' Only the most recent flag; an empty or missing list makes this return False.
            Return _outOfToleranceDict.Item(pmMonitorType).Item(motorNum).Last
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class

Public Module PmTimeSeriesColExt
    <System.Runtime.CompilerServices.Extension>
    Function ToPmTimeSeriesCol(data As IEnumerable(Of PmCycleData), targetSize As Integer) As PmRmsSeriesCol
        ' Sorting ascending leaves LastCycleNumber at the highest cycle and FirstCycle at the
        ' lowest; empty input returns Nothing instead of an empty collection.
        Dim orderedList = data.OrderBy(Function(pmc) pmc.CycleNumber).ToList()
        If orderedList.Count = 0 Then
            Return Nothing
        End If

        Dim seriesCol As New PmRmsSeriesCol(targetSize)
        For Each pmcd In orderedList
            seriesCol.AddPmCycleData(pmcd)
        Next
        Return seriesCol
    End Function
End Module

''' <summary>
''' Manages the file that stores the PM history
''' that is required for the calculation of the tolerance
''' value.
''' </summary>
Public Class PmRmsFile

    ''' <summary>
    ''' Extra cycles allowed beyond the target before the file is rewritten, so it is not rewritten
    ''' on every append.
    ''' </summary>
    Public Const ExcessCycleLimt As Integer = 50

    Sub New(filePath As String, createNew As Boolean, targetCycleCount As Integer)
        _filePath = filePath
        _targetCycleCount = targetCycleCount
        ' Any exception during setup is swallowed here and reported only through IsOk.
        _isOk = SetupFile(createNew, targetCycleCount)
    End Sub

    ReadOnly Property TargetCycleCount As Integer

    Private Function SetupFile(createNew As Boolean, targetCycleCount As Integer) As Boolean
        Try
            If createNew Or Not IO.File.Exists(FilePath) Then
                InitFile()
            Else
                _pmTimeSeriesCol = PmTimeSeriesFileExt.ExtractCycleData(Me).ToPmTimeSeriesCol(targetCycleCount)
                Truncate()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub InitFile()
        ' FileMode.Create overwrites the file with just the header, and the collection is replaced
        ' too, so file and memory stay in step.
        Using sw As New IO.StreamWriter(IO.File.Open(Me.FilePath, IO.FileMode.Create))
            sw.WriteLine(FileHeader)
        End Using
        _pmTimeSeriesCol = New PmRmsSeriesCol(TargetCycleCount)
    End Sub

    Sub AppendPmCycleData(pmCycleData As PmCycleData)
        If Me.PmTimeSeriesCol Is Nothing Then
            _pmTimeSeriesCol = New PmRmsSeriesCol(TargetCycleCount)
        End If

        ' A lower cycle number than the last one clears the file and the history before the new
        ' row is stored; an equal number does not.
        If _pmTimeSeriesCol.LastCycleNumber > pmCycleData.CycleNumber Then
            InitFile()
        End If

        ' The collection is updated before Truncate runs so that Truncate sees the new
        ' LastCycleNumber.
        Me.PmTimeSeriesCol.AddPmCycleData(pmCycleData)
        Using sw As New IO.StreamWriter(IO.File.Open(Me.FilePath, IO.FileMode.Append))
            sw.WriteLine(pmCycleData.ToStorageString)
        End Using
        Truncate()
    End Sub

    Private Sub Truncate()
        ' E.g. target 100, limit 50, first 1, last 152: span 151 > 150, so the file is rewritten
        ' from cycle 52, keeping 52 to 152.
        Dim rowCount = _pmTimeSeriesCol.LastCycleNumber - _pmTimeSeriesCol.FirstCycle
        If rowCount > _pmTimeSeriesCol.TargetSize + ExcessCycleLimt Then
            RefreshFile(_pmTimeSeriesCol.LastCycleNumber - _pmTimeSeriesCol.TargetSize)
        End If
    End Sub

    Private Sub RefreshFile(newFirstCycle As Integer)
        ' ToList reads the whole file before InitFile overwrites it; the deferred Where and
        ' OrderBy are enumerated twice below, both times over that in-memory list.
        Dim cycledata = PmTimeSeriesFileExt.ExtractCycleData(Me).ToList.
            Where(Function(cd) cd.CycleNumber >= newFirstCycle).
            OrderBy(Function(cd) cd.CycleNumber)
        InitFile()
        Using sw As New IO.StreamWriter(IO.File.Open(Me.FilePath, IO.FileMode.Append))
            For Each data As PmCycleData In cycledata
                sw.WriteLine(data.ToStorageString)
            Next
        End Using
        ' Rebuilds the collection from the kept rows; with none left it becomes Nothing, which
        ' AppendPmCycleData replaces on its next call.
        _pmTimeSeriesCol = cycledata.ToPmTimeSeriesCol(TargetCycleCount)
    End Sub

    Private _filePath As String
    Public ReadOnly Property FilePath As String
        Get
            Return _filePath
        End Get
    End Property

    Private _pmTimeSeriesCol As PmRmsSeriesCol
    Public ReadOnly Property PmTimeSeriesCol As PmRmsSeriesCol
        Get
            Return _pmTimeSeriesCol
        End Get
    End Property
    Private _isOk As Boolean
    Public ReadOnly Property IsOk As Boolean
        Get
            Return _isOk
        End Get
    End Property
    Public Shared ReadOnly Property FileHeader() As String
        Get
            ' Six tab-separated column names, with ToleranceResult written twice; ExtractCycleData
            ' skips this line when reading.
            Return String.Format("PlottingTraceName{0}MotorId{1}CycleNumber{2}ToleranceResult{3}ToleranceResult{4}OutOfTolerance", vbTab, vbTab, vbTab, vbTab, vbTab)
        End Get
    End Property

End Class

Public Module PmTimeSeriesFileExt
    <System.Runtime.CompilerServices.Extension>
    Public Function ExtractCycleData(pmTimeSeriesFile As PmRmsFile) As List(Of PmCycleData)
        Dim cycleDataList As New List(Of PmCycleData)
        Using sr As New IO.StreamReader(IO.File.Open(pmTimeSeriesFile.FilePath, IO.FileMode.Open, IO.FileAccess.Read))
            ' Discards the header line; the loop then reads rows until Peek reports the end of the
            ' stream.
            Dim line = sr.ReadLine
            Do While sr.Peek <> -1
                cycleDataList.Add(sr.ReadLine.ToPmCycleData)
            Loop
        End Using
        Return cycleDataList
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function UpdateTargetCycleCount(pmTimeSeriesFile As PmRmsFile, targetCycleCount As Integer) As PmRmsFile
        ' Reopens the same file without overwriting it, so its rows are reloaded and truncated
        ' against the new target.
        Return New PmRmsFile(pmTimeSeriesFile.FilePath, False, targetCycleCount)
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function Reset(pmTimeSeriesFile As PmRmsFile) As PmRmsFile
        ' createNew True overwrites the file with only the header while keeping the current
        ' target.
        Return New PmRmsFile(pmTimeSeriesFile.FilePath, True, pmTimeSeriesFile.TargetCycleCount)
    End Function
End Module
