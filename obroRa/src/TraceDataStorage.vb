' Each time the controller reports finished data gathering, the class builds one capture of
' plotting traces from the last gathered data and saves it as a JSON file in the trace folder.
' Traces are grouped into zones: zone 0 holds the cycle-wide injection-phase and screw-position
' traces, zone -1 holds every analog input, and zones 1 to N hold each motor's profile and servo
' traces. The capture and cycle number are instance fields that the handler resets and
' WriteTracesToDisk then reads. A background thread, run between StartWorker and StopWorker,
' checks the folders about once a minute. It moves the oldest trace files into an Archive
' subfolder and deletes the oldest archived files beyond their configured limits.
Imports System.IO
Imports System.Threading
Imports Splat
Imports RALBETO.Framework.Core

Public Class TraceDataStorage
  Implements IEnableLogger

  Public Shared TorqueFileName As String = Nothing

  ''' <summary>
  ''' Computed once at construction, so a later change to the trace path does not move the archive
  ''' folder.
  ''' </summary>
  Private _archiveFilesPath As String = Path.Combine(Globals.sTracePath, "Archive")
  ''' <summary>
  ''' Holds -999 until the first saved gathering sets it from the data's cycle number; the trace
  ''' names and file name are built from it.
  ''' </summary>
  Private _cycleNum As Integer = -999
  Private _capture As PlottingCapture = New PlottingCapture
  Private _settingsSvc As ISettingsSvc

  Private _FileManagementWorker As ManualResetEvent = New ManualResetEvent(False)
  Private _FileManagementWorkerThread As Threading.Thread = Nothing

#Region "New Storage Function"

  Public Sub New()

    ' Every finished gathering raised by the shared event starts the capture-and-save path in the
    ' handler below.
    AddHandler PMAC.DataGatheringFinished, AddressOf _DataGatheringChangedHandler
    _settingsSvc = Locator.Current.GetService(Of ISettingsSvc)(Nothing)

  End Sub

  Private Sub _DataGatheringChangedHandler()

    Try

      Dim data = Globals._pmac.LastGatheredData
      ' Returning here leaves the previous capture and cycle number untouched and writes no file.
      If data.iNumSamples = 0 OrElse Not My.Settings.bSaveTraces Then Exit Sub

      _cycleNum = data.CycleNumber

      ' A fresh capture per cycle keeps the previous cycle's zones out, because
      ' _GetZoneCaptureObject looks zones up in this object.
      _capture = New PlottingCapture

      ' Entries 0 to 2 stand for screws 1 to 3; the motor loop below reads them through each
      ' motor's zone assignment.
      Dim activeZones = New Boolean(2) {}

      ' Phases are cycle-based values, not available for each injection (especially for monoscrew),
      ' so they go to the zone-independent traces
      Dim zone As PlottingZone = _GetZoneCaptureObject(0)

      ' Capture Shot Data
      For phaseIndex = 0 To 2

        Dim phaseTrace As List(Of Double)
        Dim traceName As String

        Select Case phaseIndex
          Case 0
            phaseTrace = data.SOI1
            traceName = "Start of Injection 1"
          Case 1
            phaseTrace = data.SOI2
            traceName = "Start of Injection 2"
          Case 2
            phaseTrace = data.SOI3
            traceName = "Start of Injection 3"
          Case Else
            Throw New Exception
        End Select

        ' IsScrewActive takes a 1-based screw number, hence the +1; inactive screws get no phase
        ' trace.
        activeZones(phaseIndex) = data.IsScrewActive(phaseIndex + 1)
        If activeZones(phaseIndex) Then
          _CaptureData(traceName, zone,
                       Sub(plottingTrace)
                         plottingTrace.Values.AddRange(phaseTrace.Select(Function(s) s.Cap()))
                       End Sub)
        End If

      Next

      ' Raw counts are scaled linearly between the forward and back count settings onto the stroke
      ' length, e.g. forward 1000, back 5000, stroke 200 and a sample of 3000 give
      ' (3000-1000)/4000*200 = 100.
      _CaptureData("Screw Position 1", zone,
                   Sub(plottingTrace)
                     plottingTrace.Values.AddRange(
                       data.ScrewPosition1.Contents(0).Select(
                         Function(s) (s - Globals.Imm._ScrewData(0).AnalogInputSpFwdCnts.UserValue) /
                                     (Globals.Imm._ScrewData(0).AnalogInputSpBackCnts.UserValue - Globals.Imm._ScrewData(0).AnalogInputSpFwdCnts.UserValue) *
                                     Globals.Imm._ScrewData(0).AnalogInputSPstroke.UserValue).Select(Function(s) s.Cap()))
                   End Sub)
      _CaptureData("Screw Position 2", zone,
                   Sub(plottingTrace)
                     plottingTrace.Values.AddRange(
                       data.ScrewPosition2.Contents(0).Select(
                         Function(s) (s - Globals.Imm._ScrewData(1).AnalogInputSpFwdCnts.UserValue) /
                                     (Globals.Imm._ScrewData(1).AnalogInputSpBackCnts.UserValue - Globals.Imm._ScrewData(1).AnalogInputSpFwdCnts.UserValue) *
                                     Globals.Imm._ScrewData(1).AnalogInputSPstroke.UserValue).Select(Function(s) s.Cap()))
                   End Sub)

      ' Capture Profile Data
      If Globals.Controller.Capabilities.SupportsPressureProfiling(ValueSelector.LiveValue) Then

        ' Each motor has its own Try, so a failure while reading one profile skips only that motor
        ' and the rest of the capture continues.
        For i = 0 To giNumMotorsMinusOne

          Try

            ' RALBETO-634: we should not analyze or display trace analysis
            ' when the motor is disabled.
            If Not Globals.Controller._enabled(i).IoValue Then Continue For

            Dim profile As List(Of PointF) = Nothing
            Dim StartOffset As Double = 0.0

            Dim retPressureTrace As List(Of Double) = Nothing
            ' The pressure trace, start offset and profile points are read back from this call and
            ' used only if the profile has points.
            PressureProfileCollection.GetProfile(i, retPressureTrace, StartOffset, profile)
            If profile.Count = 0 Then
              Continue For
            End If

            ' The profile of motor i goes into zone i+1, the same zone the motor loop below uses
            ' for that motor's servo traces.
            zone = _GetZoneCaptureObject(i + 1)
            _CaptureData("Pressure Profile", zone,
                         Sub(plottingTrace)
                           plottingTrace.StartOffset = StartOffset
                           plottingTrace.Values.AddRange(retPressureTrace.Select(Function(p) p.Cap()))
                           plottingTrace.ProfileValues.AddRange(profile)
                           plottingTrace.Units = CType(My.Settings.PressureUnits, PressureUnitsType).ToString()
                         End Sub)

          Catch ex As Exception
            DebugItNow(ex)
          End Try

        Next

      End If

      ' Capture AI data

      If Globals.Controller.Capabilities.HasAnalogInputDefined(ValueSelector.LiveValue) Then

        ' NOTE: NOT ZoneID based!!

        If (GlobalAiObj IsNot Nothing) Then

          ' All analog inputs share zone -1, which is created with no motor number.
          zone = _GetZoneCaptureObject(-1)
          For Each aiIndex In GlobalAiObj.
            GetActiveIndices(ValueSelector.LiveValue)

            ' The position of aiIndex among the active indices picks the row of ActualExtraAi,
            ' e.g. active indices {2, 5, 7} and aiIndex 5 give row 1.
            Dim aiPosition = GlobalAiObj.GetActiveIndices(ValueSelector.LiveValue).ToList().IndexOf(aiIndex)

            _CaptureData("Analog Input", zone,
                         Sub(plottingTrace)
                           plottingTrace.Values.AddRange(data.ActualExtraAi.Contents(aiPosition).Select(Function(s) s.Cap()))
                           ' AI types not listed here leave Units at whatever the trace was
                           ' created with.
                           Select Case GlobalAiObj.GetAiType(aiIndex)
                             Case AiObject.AiType.NotUsed
                               plottingTrace.Units = String.Empty
                             Case AiObject.AiType.Pressure
                               plottingTrace.Units = CType(My.Settings.PressureUnits, PressureUnitsType).ToString()
                             Case AiObject.AiType.Temperature
                               plottingTrace.Units = CType(My.Settings.TemperatureUnits, TemperatureUnitsType).ToString()
                           End Select
                           Dim dependents = GlobalAiObj.GetDependentMotorIDs(aiIndex, ValueSelector.LiveValue)
                           If (dependents.Count > 0) Then
                             plottingTrace.Dependents.AddRange(dependents)
                           End If
                           plottingTrace.Description = GlobalAiObj.Description(aiIndex)
                           plottingTrace.ID = GlobalAiObj.AiID(aiIndex)
                           plottingTrace.Index = aiIndex
                           ' RALBETO-620: calculate dynamically whether the AI is mandatory
                           Dim motorNumber As Integer = 0
                           For i = 0 To giNumMotorsMinusOne
                             If aiIndex = GlobalAiObj.GetMotorAiIndex(i) Then
                               motorNumber = i
                               Exit For
                             End If
                           Next
                           plottingTrace.IsMandatory = AiPlotHelpers.IsMandatory(motorNumber, aiIndex)
                         End Sub)

          Next

        End If

      End If

      ' Capture Motor/Servo Data

      For i As Integer = 1 To giNumMotors
        ' i is the 1-based zone number given to the capture, while motor is the 0-based index into
        ' the controller arrays.
        Dim motor = i - 1
        If Globals.Controller._enabled(motor).IoValue = False Then Continue For

        ' Zone assignments are 1-based, and activeZones has only three entries, so this value is
        ' expected to fall in 0 to 2.
        Dim zoneNumber As Integer = Globals.Controller._ZoneAssignment(motor).IoValue - 1

        ' A motor is skipped only when its screw is inactive and its injection start event is
        ' nonzero; with an event of 0 its traces are kept even for an inactive screw.
        If Not activeZones(zoneNumber) AndAlso Globals.InjectionStartEvent(motor, ValueSelector.LiveValue) <> 0 Then
          Continue For
        End If

        zone = _GetZoneCaptureObject(i)
        _CaptureData("Position", zone,
                     Sub(plottingTrace)
                       ' Position is stored relative to the motor's closed position setting.
                       plottingTrace.Values.AddRange(
                         data.ActualPosition.Contents(motor).Select(
                           Function(s) s.Cap() - Globals.Controller._closed_pos(motor).UserValue))
                     End Sub)
        _CaptureData("Following Error", zone,
                     Sub(plottingTrace)
                       plottingTrace.Values.AddRange(data.FollowingError.Contents(motor).Select(Function(s) s.Cap()))
                     End Sub)
        _CaptureData("Velocity", zone,
                     Sub(plottingTrace)
                       plottingTrace.Values.AddRange(data.ActualVelocity.Contents(motor).Select(Function(s) s.Cap()))
                     End Sub)

        If Globals.Controller.Capabilities.HasCurrent Then
          _CaptureData("Current", zone,
                       Sub(plottingTrace)
                         plottingTrace.Values.AddRange(data.MotorCurrent.Contents(motor).Select(Function(s) s.Cap()))
                       End Sub)
        End If

      Next

      ' Reached only when every step above finished without an exception that reached the outer
      ' handler, so a failed capture writes no file.
      WriteTracesToDisk()

    Catch ex As Exception
      DebugItNow(ex)
    End Try

  End Sub

  ''' <summary>
  ''' Zone numbers are 1-based into the mold setup; no setup, zero or negative numbers such as the
  ''' AI zone -1, and numbers past the count all give an empty description.
  ''' </summary>
  Private Function _GetZoneDescription(zoneNumber As Integer) As String

    If Globals.gActiveSetup Is Nothing Then Return String.Empty

    If zoneNumber <= 0 OrElse zoneNumber > gActiveSetup.GetCount() Then
      Return String.Empty
    Else
      Dim value = gActiveSetup.MoldSetup(zoneNumber - 1).Description
      Return If(value Is Nothing, String.Empty, value.UserValue)
    End If

  End Function

  ''' <summary>
  ''' Zones are looked up and then created on first use, so repeated calls for one number within a
  ''' cycle add traces to the same zone. For positive numbers, the zone's motor number is read from
  ''' the zone-assignment entry at zoneNumber-1.
  ''' </summary>
  Private Function _GetZoneCaptureObject(zoneNumber As Integer) As PlottingZone

    Dim plottingZone As PlottingZone = _capture.Zone(zoneNumber)
    If plottingZone Is Nothing Then
      Dim motorNumber = -1
      ' 0 == zone-independent traces, -1 == AIs
      ' RALBETO-1563: We only want to assign a motor if it's a motor trace, the AIs don't correlate to a motor
      If zoneNumber > 0 Then motorNumber = Globals.Controller._ZoneAssignment(zoneNumber - 1).UserValue
      plottingZone = New PlottingZone(zoneNumber, motorNumber, "")
      plottingZone.Description = If(zoneNumber = 0, String.Empty, _GetZoneDescription(zoneNumber))
      _capture.Zones.Add(plottingZone)
    End If
    Return plottingZone

  End Function

  ''' <summary>
  ''' The trace is filled by the caller's action before it is appended. If the action throws, the
  ''' trace is not added and the exception passes to the caller's handler.
  ''' </summary>
  Private Sub _CaptureData(name As String, ByRef plottingZone As PlottingZone,
                           dataGatheringAction As Action(Of PlottingTrace))

    Dim plottingTrace = New PlottingTrace(name, PlotHelper.GetSampleIncrement(), _cycleNum, plottingZone.ZoneNumber, "")
    dataGatheringAction.Invoke(plottingTrace)
    plottingZone.Plots.Add(plottingTrace)

  End Sub

  Private Sub WriteTracesToDisk()

    ' fname is only the file name, and the save below combines it with the trace path.
    ' fullFilename comes from a separate helper and is used only for the existence check.
    Dim fname As String = String.Format("{0}.json", PlottingCaptureExt.TraceFileName(_settingsSvc, Globals.gCurrentRecipe, _cycleNum))
    Dim fullFilename As String = PlottingCaptureExt.TraceFilePathAndName(_settingsSvc, Globals.sTracePath, Globals.gCurrentRecipe, Me._cycleNum)

    ' Check if the directory exists
    If Not Directory.Exists(Globals.sTracePath) Then
      Directory.CreateDirectory(Globals.sTracePath)
    End If

    ' Check if the file exists
    If File.Exists(fullFilename) Then
      File.Delete(fullFilename)
    End If

    Try

      ' Set up the meta info for the capture
      With _capture
        .Cycle = _cycleNum.ToString
        .TimeStamp = PlottingCaptureExt.TraceFileTimeStamp(_settingsSvc)
        .PressureUnit = [Enum].GetName(GetType(PressureUnitsType), My.Settings.PressureUnits)
        .SampleRate = PlotHelper.GetSampleIncrement()
        ' The sample count is read again from the controller's last gathered data rather than from
        ' the handler's local copy.
        .NumberOfSamples = Globals._pmac.LastGatheredData.iNumSamples
        .FileName = fname
      End With

      ' Save the file to disk
      DataSerializer.Save(_capture, Path.Combine(Globals.sTracePath, _capture.FileName), DataSerializerType.Json)

    Catch ex As Exception
      DebugItNow(ex)
    End Try

  End Sub

#End Region

#Region "Background Thread For File Management"

  ' Called after the program is initialized
  Public Sub StartWorker()

    ' Guard so that repeated calls start the thread only once.
    If _FileManagementWorkerThread Is Nothing Then
      LogHost.Log(Me).Debug("Starting trace data storage file management worker thread")
      ' Resetting the event keeps the worker's wait from returning at once, which would stop the
      ' loop after one pass.
      _FileManagementWorker.Reset()
      _FileManagementWorkerThread = New Threading.Thread(AddressOf FileManagementWorkerThread)
      _FileManagementWorkerThread.Start()
    End If

  End Sub

  ' Called before the program exits
  Public Sub StopWorker()
    LogHost.Log(Me).Debug("Stopping trace data storage file management worker thread")
    ' Setting the event makes the worker's WaitOne return True, ending its loop after the current
    ' ManageFiles pass. Join then blocks until the thread exits; StartWorker must have run first,
    ' or the thread field is Nothing.
    _FileManagementWorker.Set()
    _FileManagementWorkerThread.Join()
    LogHost.Log(Me).Debug("Stopped trace data storage file management worker thread")
  End Sub

  Private Sub FileManagementWorkerThread()

    ' ManageFiles runs immediately, then again after each 60-second wait that times out without
    ' the stop signal.
    Do

      ManageFiles()

    Loop While Not _FileManagementWorker.WaitOne(60000)

  End Sub

  ''' <summary>
  ''' Sorts files by creation time, oldest first, using the times as a parallel key array. It
  ''' returns Nothing when the folder is missing and an empty array when it has no files.
  ''' </summary>
  Public Function CreateDateSortedList(path As String) As IO.FileInfo()

    Dim fInfo() As FileInfo, fTimes() As DateTime

    If Directory.Exists(path) Then
      fInfo = New DirectoryInfo(path).GetFiles
      ReDim fTimes(fInfo.GetUpperBound(0))
      For x As Integer = 0 To fInfo.GetUpperBound(0)
        fTimes(x) = fInfo(x).CreationTime
      Next x
      Array.Sort(fTimes, fInfo)

      Return fInfo
    End If

    Return Nothing
  End Function

  Private Sub ManageFiles()

    'Delete Archive Files
    Dim files() As FileInfo = CreateDateSortedList(_archiveFilesPath)
    ' Archive trimming runs before the move, so files moved in this pass are counted against the
    ' archive limit on the next pass.
    If files IsNot Nothing AndAlso files.Length > 0 Then
      If files.Length > My.Settings.iMaxArchiveFiles Then
        DeleteArchives(files)
      End If
    End If

    'Move Files To Archives
    files = CreateDateSortedList(Globals.sTracePath)
    If files Is Nothing OrElse files.Length <= 0 Then
      Exit Sub
    End If

    ' GetFiles returns only files, so the Archive subfolder itself is not counted among the active
    ' files.
    If files.Length > My.Settings.iMaxActiveFiles Then
      MoveToArchives(files)
    End If

  End Sub

  Private Sub DeleteArchives(files() As FileInfo)

    ' Deletes the oldest files.Length minus the limit entries; e.g. 105 files with a limit of 100
    ' removes indices 0 to 4. The caller only calls this when the count exceeds the limit, so the
    ' difference is positive.
    For x As Integer = 0 To Math.Abs(files.Length - My.Settings.iMaxArchiveFiles) - 1
      If File.Exists(files(x).FullName.ToString) Then
        File.Delete(files(x).FullName.ToString)
      End If
    Next x

  End Sub

  Private Sub MoveToArchives(files() As FileInfo)
    'Check if archive exists, if not create it.
    If Not Directory.Exists(_archiveFilesPath) Then
      Directory.CreateDirectory(_archiveFilesPath)
    End If

    ' Moves the oldest surplus files the same way. A file already in the archive under the same
    ' name is deleted first, so File.Move does not fail on the existing target.
    For x As Integer = 0 To Math.Abs(files.Length - My.Settings.iMaxActiveFiles) - 1
      If File.Exists(files(x).FullName.ToString) Then
        If Directory.Exists(_archiveFilesPath) Then
          If File.Exists(_archiveFilesPath & "/" & files(x).Name.ToString) Then 'delete archive file if it already exists
            File.Delete(_archiveFilesPath & "/" & files(x).Name.ToString)
          End If
          File.Move(files(x).FullName.ToString, _archiveFilesPath & "/" & files(x).Name.ToString) ' new archive file
        End If
      End If
    Next x
  End Sub

#End Region

  ''' <summary>
  ''' Removes only the files directly inside the archive folder; the folder itself stays.
  ''' </summary>
  Public Sub DeleteArchiveFiles()

    If Directory.Exists(_archiveFilesPath) Then
      For Each fileToDelete In Directory.GetFiles(_archiveFilesPath)
        File.Delete(fileToDelete)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Removes only the top-level files in the trace folder, so the Archive subfolder and its
  ''' contents are left in place.
  ''' </summary>
  Public Sub DeleteActiveFiles()

    If Directory.Exists(Globals.sTracePath) Then
      For Each fileToDelete In Directory.GetFiles(Globals.sTracePath)
        File.Delete(fileToDelete)
      Next
    End If

  End Sub

End Class
