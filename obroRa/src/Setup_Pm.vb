Imports RALBETO.Framework.Core
Imports obroRa.Globals

#Region "top level profile class"

''' <summary>
''' SetupProcessMonitoring Class:  Contains the setup data related to Process Monitoring
''' </summary>
''' <remarks></remarks>
Public Class SetupProcessMonitoring
    Implements XML.IGetArraySize

    ''' <summary>
    ''' 24 slots, indices 0 to 23. Persistence reads and writes only the first giNumMotors of
    ''' them (see GetArraySize).
    ''' </summary>
    <obroRa.XML.MemberPersists("ProcessMonitoring")> Public ReadOnly MotorPM(23) As Setup_PM_Motor

    'List to hold the raised errors
    Private _ErrorList As New List(Of HardwareAlarm)

    Public Sub New()
        For i As Integer = 0 To MotorPM.Length - 1
            ' Motor IDs are one-based; Setup_PM_Motor subtracts 1 again, so MotorPM(i) wraps
            ' theProcessMonitor.MotorPM(i).
            MotorPM(i) = New Setup_PM_Motor(i + 1)
        Next
    End Sub

    <XML.MemberPersists("ProcessMonitoring", IsAttribute:=True)> Public ReadOnly Property MasterFileName As PMMasterFileNameVar(Of String)
        Get
            Return theProcessMonitor.MasterFileName
        End Get
    End Property

    <XML.MemberPersists("ProcessMonitoring", IsAttribute:=True)> Public ReadOnly Property SetInjectionInhibit As SetupVar(Of Boolean)
        Get
            Return theProcessMonitor.SetInjectionInhibit
        End Get
    End Property

    <XML.MemberPersists("ProcessMonitoring", IsAttribute:=True)> Public ReadOnly Property SetErrorSignal As SetupVar(Of Boolean)
        Get
            Return theProcessMonitor.SetErrorSignal
        End Get
    End Property

    <XML.MemberPersists("ProcessMonitoring", IsAttribute:=True)> Public ReadOnly Property NumCyclesToDisplay As SetupVar(Of Integer)
        Get
            Return theProcessMonitor.NumCyclesToDisplay
        End Get
    End Property

    <XML.MemberPersists("ProcessMonitoring", IsAttribute:=True)> Public ReadOnly Property UseHistory As SetupVar(Of Boolean)
        Get
            Return theProcessMonitor.UseHistory
        End Get
    End Property

    Public Sub AddError(ByVal errorType As HardwareAlarm.AlarmType, ByVal zoneNumber As Integer)
        ' The flag is set and committed before the duplicate check, so it is raised again even
        ' when the alarm is already listed.
        Controller.hasPMError.PendingUserValue = True
        CommittableVarBase.Commit()

        'Check if the error is already present on the same source
        For Each it In _ErrorList
            ' At most one entry per motor and alarm type pair; repeats are ignored.
            If it.Motor = zoneNumber AndAlso it.Alarm = errorType Then Return
        Next

        'Create and add the error to the list of PM errors
        Dim newError As New HardwareAlarm(zoneNumber, errorType, HardwareAlarm.AlarmChange.Raise)
        _ErrorList.Add(newError)
    End Sub

    Public Sub RemoveAllError()
        _ErrorList.Clear()
        Controller.hasPMError.PendingUserValue = False
        CommittableVarBase.Commit()
    End Sub

    Public Function GetPMAlarm() As List(Of HardwareAlarm)
        ' Returns the live list, not a copy; callers that change it change the stored alarms.
        Return _ErrorList
    End Function

    ''' <summary>
    ''' Bit 0 is set for PinPositionOOT and bit 1 for PressureControlOOT on this motor. Example:
    ''' both alarms raised gives 1 + 2 = 3. An empty list returns 0.
    ''' </summary>
    Public Function GetPMAlarmBitmask(ByVal iMotor As Integer) As Int64
        Dim lRetCode As Int64 = 0L

        If _ErrorList.Count = 0 Then Return lRetCode

        Dim lCount As Int64 = 1L

        Dim tTypes() As HardwareAlarm.AlarmType = New HardwareAlarm.AlarmType() {HardwareAlarm.AlarmType.PinPositionOOT, HardwareAlarm.AlarmType.PressureControlOOT}

        For iIndex As Integer = 0 To tTypes.Count - 1
            Dim result = From errorItem In _ErrorList Where errorItem.Motor = iMotor And errorItem.Alarm = tTypes(iIndex) Select errorItem
            If result.Count > 0 Then
                lRetCode += lCount
            End If
            ' Doubles the bit value each pass (1, 2, ...), so a type appended to tTypes takes
            ' the next higher bit.
            lCount += lCount
        Next

        Return lRetCode
    End Function

    Public Sub ChangeMotorCount(ByVal oldCount As Integer, ByVal newCount As Integer)
        ' Only indices added by a larger count are reset; when the count shrinks or stays the
        ' same, the loop does not run. newCount must not exceed 24, the size of MotorPM.
        For i As Integer = oldCount To newCount - 1

            'Reset this value when the machine number changes
            'It is not reset otherwise when a new machine count is set
            MotorPM(i).Reset()
        Next

        ' Runs on every count change, even when no monitor was reset.
        PmShare.ClearTraceMasterFile()
    End Sub

    Public Function GetArraySize(ByVal memberInfo As Reflection.MemberInfo) As Integer Implements XML.IGetArraySize.GetArraySize
        If XML.GetArraySizeSupport.IsArraySupported("|MotorPM|", memberInfo) = True Then
            ' giNumMotors must stay at or below the 24 preallocated slots.
            Return Globals.giNumMotors
        Else
            Throw New XML.ArrayNotSupportedException(Me, memberInfo)
        End If
    End Function

End Class

''' <summary>
''' Setup_PM_Motor Class: Container for the process monitors for each motor.
''' </summary>
''' <remarks></remarks>
<XML.ClassPersists("PmMotor")> _
Public Class Setup_PM_Motor
    Implements XML.IGetArraySize

    'Number  representing the current Motor
    Private _id As Integer

    'Array of Monitors for Position and Pressure
    <XML.MemberPersists(SuppressElement:=True)> Public PmTypes() As Setup_PmType

    ''' <summary>
    ''' The default property indexes PmTypes by PM_MotorParam value, so each enum value must
    ''' equal its position in this array.
    ''' </summary>
    Private Shared _monitorTypes() As PM_MotorParam = {PM_MotorParam.PinPosition, PM_MotorParam.PressureControl}

    Public Sub New(ByVal id As Integer)
        Me.ID = id
        Dim motorPmItem = Globals.theProcessMonitor.MotorPM(id - 1)
        Me.PmTypes = New Setup_PmType(_monitorTypes.Length - 1) {}
        For i As Integer = 0 To _monitorTypes.Length - 1
            PmTypes(i) = New Setup_PmType(motorPmItem(_monitorTypes(i)))
        Next
    End Sub

    <XML.MemberPersists(IsWriteOnly:=True, IsAttribute:=True)> _
    Public Property ID() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal value As Integer)
            Me._id = value
        End Set
    End Property

    Default Public ReadOnly Property PmType(ByVal pM_MonitorType As PM_MotorParam) As Setup_PmType
        Get
            Return Me.PmTypes(pM_MonitorType)
        End Get
    End Property

    ''' <summary>
    ''' Reset monitor 
    ''' This should be called if the global settings callas for monitors to be reset.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Reset()
        ' Only the Position monitor is reset; Enabled and the Pressure monitor keep their
        ' values. Values are set as pending IO values and applied by the Commit below.
        Me.PmTypes(PM_MotorParam.PinPosition).NegativeTol.PendingIoValue = 1
        Me.PmTypes(PM_MotorParam.PinPosition).PlusTol.PendingIoValue = 1
        Me.PmTypes(PM_MotorParam.PinPosition).EndDelay.PendingIoValue = 0.0
        Me.PmTypes(PM_MotorParam.PinPosition).StartDelay.PendingIoValue = 0.0
        Me.PmTypes(PM_MotorParam.PinPosition).TimeFilter.PendingIoValue = 0.5
        Me.PmTypes(PM_MotorParam.PinPosition).PM_StartTime.PendingIoValue = PM_StartTime.SOI
        Me.PmTypes(PM_MotorParam.PinPosition).PM_EndTime.PendingIoValue = PM_EndTime.EOI
        CommittableVarBase.Commit()
    End Sub

    Public Shared Function IsArrayElement(ByVal element As System.Xml.XmlElement) As Boolean
        ' Must match the ClassPersists name "PmMotor" for the element to be recognized.
        Return (element.Name = "PmMotor")
    End Function

    Public Function GetArraySize(ByVal memberInfo As System.Reflection.MemberInfo) As Integer Implements XML.IGetArraySize.GetArraySize
        If XML.GetArraySizeSupport.IsArraySupported("|PmTypes|", memberInfo) Then
            Return PmTypes.Length
        Else
            Throw New XML.ArrayNotSupportedException(Me, memberInfo)
        End If
    End Function

End Class

''' <summary>
''' Class for carring ditional setup parameters.
''' </summary>
''' <remarks></remarks>
<XML.ClassPersists("PmType")> _
Public Class Setup_PmType

    Private ReadOnly _src As ObroRa.PmType

    Public Sub New(ByVal src As ObroRa.PmType)
        _src = src
    End Sub

    '''<summary>
    '''Type of monitor.  Postion or Pressure
    '''</summary>
    <XML.MemberPersists(IsAttribute:=True, IsWriteOnly:=True)>
    Public ReadOnly Property MonitorType As PM_MotorParam
        Get
            Return _src.MonitorType
        End Get
    End Property

    '''<summary>
    '''Is the montitor range Error checking activated.
    '''</summary>
    <XML.MemberPersists(IsAttribute:=True)>
    Public ReadOnly Property Enabled As SetupVar(Of Boolean)
        Get
            Return _src.Enabled
        End Get
    End Property

    '''<summary>
    '''Time delay between end of detector and checking the range
    '''</summary>
    <XML.MemberPersists>
    Public ReadOnly Property EndDelay As SetupVar(Of Double)
        Get
            Return _src.EndDelay
        End Get
    End Property

    '''<summary>
    '''Indicate when the checking the range ends.
    '''<para>Should be of always End of Injection</para>
    '''</summary>
    <XML.MemberPersists>
    Public ReadOnly Property PM_EndTime As SetupVar(Of PM_EndTime)
        Get
            Return _src.PM_EndTime
        End Get
    End Property

    '''<summary>
    '''Tolerance for the nagative delta of the measured vs the referenced.
    '''</summary>
    <XML.MemberPersists>
    Public ReadOnly Property NegativeTol As SetupVar(Of Double)
        Get
            Return _src.NegativeTol
        End Get
    End Property

    '''<summary>
    '''Tolerance for the positive delta of the measured vs the referenced.
    '''</summary>
    <XML.MemberPersists>
    Public ReadOnly Property PlusTol As SetupVar(Of Double)
        Get
            Return _src.PlusTol
        End Get
    End Property

    '''<summary>
    '''Read the TolerancePlus value from the setup
    '''</summary>
    Public ReadOnly Property TolPlus As Double
        Get
            Return _src.TolPlus()
        End Get
    End Property

    '''<summary>
    '''Read the Minus Value From the setup
    '''</summary>
    Public ReadOnly Property TolMinus As Double
        Get
            Return _src.TolMinus()
        End Get
    End Property

    '''<summary>
    '''Indicate when the checking the range starts.
    '''</summary>
    <XML.MemberPersists>
    Public ReadOnly Property PM_StartTime As SetupVar(Of PM_StartTime)
        Get
            Return _src.PM_StartTime
        End Get
    End Property

    '''<summary>
    '''Delay before range checking when it's activated with the deteciton.
    '''</summary>
    <XML.MemberPersists>
    Public ReadOnly Property StartDelay As SetupVar(Of Double)
        Get
            Return _src.StartDelay
        End Get
    End Property

    '''<summary>
    '''Time Filter for the Monitor.
    '''<para>Adss delay before the range checker in activated once it is inside the range.  It's also
    ''' used to indicate when the position is out of range for the pressure monitor</para>
    '''</summary>
    <XML.MemberPersists>
    Public ReadOnly Property TimeFilter As SetupVar(Of Double)
        Get
            Return _src.TimeFilter
        End Get
    End Property

    ''' <summary>
    ''' Display Startinfo, already translated
    ''' </summary>
    Public ReadOnly Property StartInfo As String
        Get
            Select Case PM_StartTime.PendingUserValue
                Case Global.RALBETO.Framework.Core.PM_StartTime.SOI 'Start Of Injection
                    Return LanguageI18N.I18N_startOfInjection
                Case Global.RALBETO.Framework.Core.PM_StartTime.FixedTime '"Start After Delay"
                    ' The delay mode shows the delay value rather than a translated label; any
                    ' start mode not listed throws.
                    Return String.Format("{0} sec", StartDelay.PendingUserValue)
                Case Global.RALBETO.Framework.Core.PM_StartTime.StartOfProfile '"Start of Profile"
                    Return LanguageI18N.I18N_startOfProfile
                Case Else
                    Throw New Exception(String.Format("PM_StartTime.{0} not handled", PM_StartTime.PendingUserValue))
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Display End information, already translated
    ''' </summary>
    Public ReadOnly Property EndInfo As String
        Get
            Select Case PM_EndTime.PendingUserValue
                Case Global.RALBETO.Framework.Core.PM_EndTime.EOI '"End Of Injection"
                    Return LanguageI18N.I18N_endOfInjection
                Case Global.RALBETO.Framework.Core.PM_EndTime.FixedTime ' "End After Delay"
                    Return String.Format("{0} secs", EndDelay.PendingUserValue)
                Case Global.RALBETO.Framework.Core.PM_EndTime.EndOfMaster ' "End Of Master File"
                    Return LanguageI18N.I18N_endOfMasterFile
                Case Global.RALBETO.Framework.Core.PM_EndTime.EndOfProfile ' "End of Profile"
                    Return LanguageI18N.I18N_endOfProfile
                Case Else
                    Throw New Exception(String.Format("PM_EndTime.{0} not handled", EndDelay.PendingUserValue))
            End Select
        End Get
    End Property

    Public ReadOnly Property Status() As String
        Get
            If Me.Enabled.PendingUserValue = True Then
                Return LanguageI18N.I18N_Enabled
            Else
                Return LanguageI18N.I18N_disabled
            End If
        End Get
    End Property

    Public Function ToleranceMinus() As String
        If IsPressureType() Then
            Dim current_pressure_units = CType(My.Settings.PressureUnits, PressureUnitsType)
            Select Case current_pressure_units
                Case PressureUnitsType.BAR
                    ' Pressure tolerances are held in psi (see UnitSymbol), and 0.0689... is
                    ' bar per psi. Example: 100 psi shows as 6.89.
                    Dim pressure_bar = Me.NegativeTol.PendingUserValue * 0.06894757598638535
                    Return String.Format("{0} {1}", pressure_bar.ToString("0.00"), CoreEnum.UnitsExt.ToShortString(Me.UnitSymbol, AddressOf Globals.GetPressureUnits))
                Case Else
                    Return String.Format("{0} {1}", Me.NegativeTol.PendingUserValue.ToString("0.00"), CoreEnum.UnitsExt.ToShortString(Me.UnitSymbol, AddressOf Globals.GetPressureUnits))
            End Select
        End If

        Return String.Format("{0} {1}", Me.NegativeTol.PendingUserValue.ToString("0.00"), CoreEnum.UnitsExt.ToShortString(Me.UnitSymbol, AddressOf Globals.GetPressureUnits))
    End Function

    Public Function TolerancePlus() As String
        If IsPressureType() Then
            Dim current_pressure_units = CType(My.Settings.PressureUnits, PressureUnitsType)
            Select Case current_pressure_units
                Case PressureUnitsType.BAR
                    ' Same psi to bar factor as ToleranceMinus; 50 psi shows as 3.45.
                    Dim pressure_bar = Me.PlusTol.PendingUserValue * 0.06894757598638535
                    Return String.Format("{0} {1}", pressure_bar.ToString("0.00"), CoreEnum.UnitsExt.ToShortString(Me.UnitSymbol, AddressOf Globals.GetPressureUnits))
                Case Else
                    Return String.Format("{0} {1}", Me.PlusTol.PendingUserValue.ToString("0.00"), CoreEnum.UnitsExt.ToShortString(Me.UnitSymbol, AddressOf Globals.GetPressureUnits))
            End Select
        End If

        Return String.Format("{0} {1}", Me.PlusTol.PendingUserValue.ToString("0.00"), CoreEnum.UnitsExt.ToShortString(Me.UnitSymbol, AddressOf Globals.GetPressureUnits))
    End Function

    Public Function IsPressureType() As Boolean
        Return Me.MonitorType = PM_MotorParam.PressureControl
    End Function

    Public ReadOnly Property UnitSymbol As CoreEnum.StdUnitsEnum
        Get
            Select Case MonitorType
                Case PM_MotorParam.PinPosition
                    Return CoreEnum.StdUnitsEnum.Milimeter
                Case PM_MotorParam.PressureControl
                    Return CoreEnum.StdUnitsEnum.PressurePsi
                Case Else
                    Throw New Exception(String.Format("PM_MonitorType{0} Not handled", MonitorType))
            End Select
        End Get
    End Property

    Public ReadOnly Property FilterTime() As String
        Get
            ' One decimal here, while the tolerances use two.
            Return String.Format("{0} sec", Me.TimeFilter.PendingUserValue.ToString("0.0"))
        End Get
    End Property

    Public Shared Function IsArrayElement(ByVal element As System.Xml.XmlElement) As Boolean
        ' Must match the ClassPersists name "PmType".
        Return (element.Name = "PmType")
    End Function

End Class

Public Class SetupVar(Of T As {IComparable})
    Inherits CommittableVar(Of T)

    Public Sub New()
        MyBase.New(False)
    End Sub

    <XML.MemberPersists(SuppressElement:=True, IsClassValue:=True)>
    Public Overrides Property PersistentValue() As String
        Get
            Return MyBase.PersistentValue
        End Get
        Set(ByVal value As String)
            MyBase.PersistentValue = value
            ' Makes the value just loaded from XML the initialized baseline, converted to its
            ' IO form.
            MyBase.Initialize(Me.UserToIoValue(Me.PendingUserValue))
        End Set
    End Property

    Protected Overrides Sub AddToUpdateList()
        ' Instead of being queued on an update list, the var takes its pending IO value at
        ' once when committed.
        Me.Initialize(Me.PendingIoValue)
    End Sub

    Protected Overrides Sub RemoveFromUpdateList()
        ' noop
    End Sub

End Class


#End Region

Public Class UpdaterHelpers

    Private _ownerControl As Control
    Private _process As Process

    Public Function StartUpdaterProcess(owner As Windows.Forms.Control, updaterDataHandler As Action(Of Object, DataReceivedEventArgs, FirmwareUpdateMode), majorUpdate As Boolean) As FirmwareUpdateMode
        _process = New Process
        _process.StartInfo.FileName = IO.Path.Combine(Application.StartupPath, My.Settings.UpdaterProgram) ' "ralbeto.updater", beside the program
        _ownerControl = owner

        Dim updater = Splat.DependencyResolverMixins.GetService(Of IUpdateManager)(Splat.Locator.Current, Nothing)
        Dim connectionInfo As ConnectionSvc.ConnectionInfo = ConnectionSvc.Current.Connection
        Dim version As String = Controller.GetFirmwareVersion
        Dim ip As String = connectionInfo.IpAddress
        Dim userName As String = connectionInfo.UserName
        Dim password As String = connectionInfo.Password
        Dim filepath As String = IO.Path.Combine(sSystem, "ralbeto.package.tar")
        Dim executable As String = Application.ExecutablePath

        'Write file
        Dim rm As New System.Resources.ResourceManager("obroRa.Resources", GetType(AppBootstrapper).Assembly)
        ' If the resource is absent, GetObject returns Nothing and the Write below throws
        ' before the updater is started.
        Dim packageBytes As Byte() = CType(rm.GetObject("ralbeto_package"), Byte())
        Using writer As New IO.BinaryWriter(IO.File.Open(filepath, IO.FileMode.Create))
            writer.Write(packageBytes)
        End Using

        ' Positional arguments in a fixed order: version, ip, user, password, package path,
        ' this executable, major flag. The last four are quoted so values with spaces stay one
        ' argument; majorUpdate is written as True or False.
        _process.StartInfo.Arguments = String.Format("{0} {1} {2} ""{3}"" ""{4}"" ""{5}"" ""{6}""", version, ip, userName, password, filepath, executable, majorUpdate)
        ' Redirecting stdout and stderr requires UseShellExecute to be False.
        _process.StartInfo.UseShellExecute = False
        _process.StartInfo.CreateNoWindow = False
        _process.StartInfo.RedirectStandardOutput = True
        _process.StartInfo.RedirectStandardError = True
        Dim UpdaterOperationMode As FirmwareUpdateMode = FirmwareUpdateMode.None
        ' The updater writes its mode to stdout. This handler is attached first, so it runs first
        ' and each stdout line is passed the mode parsed from that line.
        AddHandler _process.OutputDataReceived, Sub(sender As Object, e As DataReceivedEventArgs)
                                                   If String.IsNullOrEmpty(e.Data) Then Return
                                                   ' Each non-empty stdout line must be a
                                                   ' FirmwareUpdateMode member name or a number;
                                                   ' anything else makes Enum.Parse throw on the reader
                                                   ' thread. Empty lines and the final Nothing at end
                                                   ' of stream are skipped above.
                                                   UpdaterOperationMode = [Enum].Parse(GetType(FirmwareUpdateMode), e.Data)
                                               End Sub

        ' The lambda captures UpdaterOperationMode, so each stdout line is passed the latest
        ' mode, not the value at subscription time.
        AddHandler _process.OutputDataReceived, Sub(sender, e)
                                                    updaterDataHandler.Invoke(sender, e, UpdaterOperationMode)
                                                End Sub

        _process.Start()
        ' The asynchronous reads may only begin after Start; the handlers must be attached
        ' before this point.
        _process.BeginOutputReadLine()
        _process.BeginErrorReadLine()

        ' The handlers run on background threads after Start, so this returns the mode parsed
        ' from stdout only by the time this line runs, often still None. Later stdout lines
        ' change only the captured local, which the output handler passes on.
        Return UpdaterOperationMode
    End Function


    Public Sub ApplicationExit()
        ' When called off the owner's UI thread, this queues itself onto that thread and
        ' returns at once, so the process and Application.Exit are only touched from the UI
        ' thread.
        If (_ownerControl.InvokeRequired) Then
            _ownerControl.BeginInvoke(Sub() Me.ApplicationExit())
            Return
        End If

        ' Needs a prior StartUpdaterProcess call; otherwise _process and _ownerControl are
        ' Nothing.
        _process.CancelOutputRead()
        _process.Close()
        Application.Exit()
    End Sub
End Class

Public Class ZoneInfo
    Public Sub New(zone_id As Integer,
                   is_enabled As Boolean,
                   descr As String,
                   inj_assignment As InjAssignment,
                   Optional cycle_number As Integer = -1)
        Me.ZoneID = zone_id
        Me.InjAssignment = inj_assignment
        Me.IsEnabled = is_enabled
        ' -1 is used when no cycle number is given.
        Me.CycleNumber = cycle_number
        Me.Description = descr
    End Sub

    Public ReadOnly CycleNumber As Integer
    Public ReadOnly Description As String
    Public ReadOnly InjAssignment As InjAssignment
    Public ReadOnly IsEnabled As Boolean

    ''' <summary>
    ''' The zone id (index)
    ''' </summary>
    Public ReadOnly ZoneID As Integer
End Class

Public Module ZoneInfoExt

    Public Function GetAllZoneInfos() As IEnumerable(Of ZoneInfo)
        ' Deferred query: enable state, description and assignment are read when the result is
        ' enumerated, not when this is called. cycle_number is 0 here rather than the -1
        ' default.
        Return Enumerable.Range(0, giNumMotors).
            Select(Function(motorNum) New ZoneInfo(motorNum,
                                                   Controller._enabled(motorNum).PendingUserValue,
                                                   gActiveSetup.MoldSetup(motorNum).Description.UserValue,
                                                   CType(Controller._ZoneAssignment(motorNum).PendingUserValue, InjAssignment),
                                                   cycle_number:=0))
    End Function

    Public Function GetEnabledZoneInfos() As IEnumerable(Of ZoneInfo)
        ' Enumerates GetAllZoneInfos again each time, so it reflects the current enable
        ' states.
        Return ZoneInfoExt.GetAllZoneInfos().Where(Function(zi) zi.IsEnabled)
    End Function

    ''' <summary>
    ''' For the multi-cycle zones display
    ''' </summary>
    Public Function LabelWithoutCycleNumber(zone_info As ZoneInfo) As String
        ' Example: ZoneID 2 with Inj2 gives "(Zone 3) (Injection 2) descr".
        Return String.Format("({0} {1}) {2} {3}",
                             LanguageI18N.I18N_Zone,
                             zone_info.ZoneID + 1, ' display one-based zone number
                             ToInjectionDescr(zone_info.InjAssignment),
                             zone_info.Description)
    End Function

    ''' <summary>
    ''' For the module profile tracker
    ''' </summary>
    Public Function LabelWithCycleNumber(zone_info As ZoneInfo) As String
        ' Example: ZoneID 2, cycle 5 gives "(Zone 2) Cycle: 5", one lower than the other label
        ' for the same zone.
        Return String.Format("({0} {1}) {2}: {3}",
                             LanguageI18N.I18N_Zone,
                             zone_info.ZoneID + 0, ' display zero-based (index-based) zone number
                             LanguageI18N.I18N_cycle,
                             zone_info.CycleNumber)
    End Function

    Public Function ToInjectionDescr(inj_assignment As InjAssignment) As String
        Select Case inj_assignment
            Case InjAssignment.Inj1 : Return String.Format("({0} 1)", LanguageI18N.I18N_Injection)
            Case InjAssignment.Inj2 : Return String.Format("({0} 2)", LanguageI18N.I18N_Injection)
            ' Every assignment other than Inj2, including undefined values, is labelled as
            ' injection 1.
            Case Else : Return String.Format("({0} 1)", LanguageI18N.I18N_Injection)
        End Select
    End Function

End Module
