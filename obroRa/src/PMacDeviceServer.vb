' Abstract base for a motion-controller connection: derived classes supply the transport (connect,
' send a command, fetch values), and this base adds typed reads, reply parsing, set-command
' building and hardware alarm polling on top. Reads pass down through GetValue overloads that join
' variable names with spaces into one command and end in the abstract GetValue(command,
' responseType). ParseResponse is available to turn text replies into a Double array, where any
' unparsable line voids the whole reply. UpdateAlarms polls pump, motor status, drive input,
' process monitoring and system ready words in turn, turns each into a Long bitmask and lets
' CheckAlarms compare it with AlarmMap tables and the alarm manager's state, returning only
' raise/clear changes. GatherDataList holds addresses and bitmask bits per variable type, flattens
' them into one gather list and maps results back by type and index.
Imports System.Runtime.InteropServices

Imports obroRa.Networking
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Networking
Imports Splat

Public MustInherit Class PMacDeviceServer
  Implements IDisposable
    Implements IEnableLogger

  ''' <summary>
  ''' One item of a gather list: either a plain controller address with Bit left Nothing, or a
  ''' single bit of a bitmask, named by its owner's ProcessName so the whole word is gathered and
  ''' GatherDataList.Convert later extracts the bit.
  ''' </summary>
  Public Class GatherDataEntry
    Public ReadOnly Bit As Bitmask.BitmaskBit
    Public ReadOnly Name As String

    Public Sub New(name As String)
      Me.Bit = Nothing
      Me.Name = name
    End Sub

    Public Sub New(bit As Bitmask.BitmaskBit)
      Me.Bit = bit
      ' Several bits of one word share this Name, and each still becomes its own list entry.
      Me.Name = bit.Owner.ProcessName
    End Sub
  End Class

#Region " Gather Support "
  ''' <summary>
  ''' Collects gather entries grouped by GatherVariableType. Callers add addresses or bits, call
  ''' BuildGatherList to get the flat order, then use GetListIndex and Convert to read results back
  ''' by type and per-type index.
  ''' </summary>
  Public Class GatherDataList
    Public ReadOnly XaiIDs() As Integer
    Private _addresses As New Dictionary(Of GatherVariableType, List(Of GatherDataEntry))
    ''' <summary>
    ''' Holds each type's offset in the last built flat list; only BuildGatherList fills it.
    ''' </summary>
    Private _baseIndices As New Dictionary(Of GatherVariableType, Integer)

    Public Sub New(xaiIDs() As Integer)
      Me.XaiIDs = xaiIDs
    End Sub

    ''' <summary>
    ''' Creates the type's list on first use; duplicates are kept, so the same address added twice
    ''' takes two slots.
    ''' </summary>
    Public Sub AddAddress(vartype As GatherVariableType, address As String)
      If Not _addresses.ContainsKey(vartype) Then
        _addresses.Add(vartype, New List(Of GatherDataEntry))
      End If
      _addresses(vartype).Add(New GatherDataEntry(address))
    End Sub

    Public Sub AddAddresses(vartype As GatherVariableType, addresses As IEnumerable(Of String))
      For Each address As String In addresses
        AddAddress(vartype, address)
      Next
    End Sub

    Public Sub AddBit(vartype As GatherVariableType, bit As Bitmask.BitmaskBit)
      If Not _addresses.ContainsKey(vartype) Then
        _addresses.Add(vartype, New List(Of GatherDataEntry))
      End If
      _addresses(vartype).Add(New GatherDataEntry(bit))
    End Sub

    Public Sub AddBits(vartype As GatherVariableType, bits As IEnumerable(Of Bitmask.BitmaskBit))
      For Each bit As Bitmask.BitmaskBit In bits
        AddBit(vartype, bit)
      Next
    End Sub

    ''' <summary>
    ''' Flattens types in the dictionary's key enumeration order, recording where each type starts.
    ''' Example: with type A holding 3 entries enumerated before type B holding 2, A starts at 0, B
    ''' at 3, and the array has 5 entries. Rebuilding clears the old offsets first.
    ''' </summary>
    Public Function BuildGatherList() As GatherDataEntry()
      Dim list As New List(Of GatherDataEntry)

      _baseIndices.Clear()
      For Each vartype As GatherVariableType In _addresses.Keys
        _baseIndices.Add(vartype, list.Count)
        For Each address As GatherDataEntry In _addresses(vartype)
          list.Add(address)
        Next
      Next

      Return list.ToArray
    End Function

    ''' <summary>
    ''' Maps a per-type index to its slot in the last built list; in the example above, B index 1
    ''' gives 3 + 1 = 4. Returns -1 for an unknown type or an index past the type's count.
    ''' BuildGatherList must have run after the last new type was added, because the offset comes
    ''' from _baseIndices.
    ''' </summary>
    Public Function GetListIndex(vartype As GatherVariableType, index As Integer) As Integer
      If Not _addresses.ContainsKey(vartype) OrElse
         index >= _addresses(vartype).Count Then

        Return -1
      End If

      Return _baseIndices(vartype) + index
    End Function

    ''' <summary>
    ''' Turns one gathered text value into a number, with index counted within the type. Unparsable
    ''' text yields 0.0. For a bit entry the bit is shifted down and masked: raw "12" (binary 1100)
    ''' with bit position 2 gives 1, with position 0 gives 0. Plain addresses return the parsed
    ''' value unchanged.
    ''' </summary>
    Public Function Convert(vartype As GatherVariableType, index As Integer, rawValue As String) As Double
      Dim value As Double

      If Not Double.TryParse(rawValue, value) Then
        Return 0.0
      End If

      If _addresses(vartype)(index).Bit IsNot Nothing Then
        Dim intValue As Long

        ' The implicit Double to Long conversion rounds to the nearest integer rather than
        ' truncating.
        intValue = value
        value = ((intValue >> _addresses(vartype)(index).Bit.Position) And 1)
      End If

      Return value
    End Function
  End Class
#End Region

#Region " Hardware Alarms "
  ' assign 16-bit and 32-bit variables to high and low order 16-bits so we can process them the same.
  Private Class AlarmMap
    ''' <summary>
    ''' Single-bit mask from the bit position, e.g. position 28 gives 1L &lt;&lt; 28 =
    ''' &amp;H10000000.
    ''' </summary>
    Public ReadOnly Bitmask As Long
    Public ReadOnly Alarm As HardwareAlarm.AlarmType
    ''' <summary>
    ''' Optional test run on every check; when it returns True the alarm counts as absent, which
    ''' also clears it if it was raised.
    ''' </summary>
    Private ReadOnly _shouldIgnore As ShouldIgnoreDelegate
        Public Delegate Function ShouldIgnoreDelegate() As Boolean

        Public Sub New(bitPosition As Integer, alarm As HardwareAlarm.AlarmType, Optional shouldIgnore As ShouldIgnoreDelegate = Nothing)
            Me.Bitmask = (1L << bitPosition)
            Me.Alarm = alarm
      _shouldIgnore = shouldIgnore
    End Sub

    Public Function ShouldIgnore() As Boolean
      If _shouldIgnore IsNot Nothing Then
        Return _shouldIgnore()
      End If
      Return False
    End Function
  End Class

  ''' <summary>
  ''' Bits of Motor[n].Status[0], read as hex only against a live controller and checked per motor
  ''' in UpdateAlarms.
  ''' </summary>
  Private Shared ReadOnly _motorHardwareAlarmMap2() As AlarmMap = New AlarmMap() _
  {
      New AlarmMap(28, HardwareAlarm.AlarmType.NozzlePosLimitSwitch), ' Motor[#].AmpFaultError bit 28
      New AlarmMap(29, HardwareAlarm.AlarmType.NozzleNegLimitSwitch), ' Motor[#].AmpFaultError bit 29
      New AlarmMap(26, HardwareAlarm.AlarmType.NozzleFatalFE), ' Motor[#].AmpFaultError bit 26
      New AlarmMap(27, HardwareAlarm.AlarmType.NozzleWarningFE) ' Motor[#].AmpFaultError bit 27
  }

  ''' <summary>
  ''' Bits of each drive's input word; the last two are ignored whenever the controller type is
  ''' SeGate. The array bound 8 gives nine entries.
  ''' </summary>
  Private Shared ReadOnly _motorHardwareAlarmMap() As AlarmMap = New AlarmMap(8) _
  {
      New AlarmMap(0, HardwareAlarm.AlarmType.NozzleShortCircuit), ' short circuit detection (PDO 1)
      New AlarmMap(1, HardwareAlarm.AlarmType.NozzleDriveTemp), ' drive over temperature
      New AlarmMap(2, HardwareAlarm.AlarmType.NozzleDriveOvervolt), ' drive over voltage
      New AlarmMap(3, HardwareAlarm.AlarmType.NozzleDriveUndervolt), ' drive under voltage
      New AlarmMap(4, HardwareAlarm.AlarmType.NozzleMotorTemp), ' motor over temperature (PDO 2)
      New AlarmMap(5, HardwareAlarm.AlarmType.NozzleFeedbackError), ' position feedback error (POD 2)
      New AlarmMap(6, HardwareAlarm.AlarmType.NozzlePhasingError), ' phasing error. device in EtherCAT operational mode but did not get sync-0 pulse. (PDO 1)
      New AlarmMap(7, HardwareAlarm.AlarmType.NozzleCurrentLimit, Function() Globals.Controller._Type.IoValue = PMAC_Commands.ControllerType.SeGate),  ' current limiting
      New AlarmMap(8, HardwareAlarm.AlarmType.NozzleVoltageLimit, Function() Globals.Controller._Type.IoValue = PMAC_Commands.ControllerType.SeGate)  ' voltage limiting
  }

  ''' <summary>
  ''' Pump status bits, checked against the inverted status word with motor -1; each of the first
  ''' four is ignored while its enable setting's pending user value is False, and the
  ''' motor-not-running bit has no ignore test.
  ''' </summary>
  Private Shared _immHPUMap() As AlarmMap = New AlarmMap(4) _
  {
      New AlarmMap(8, HardwareAlarm.AlarmType.HPUFilterClogged, Function() Globals.Controller.HPU_oil_filter_enabled.PendingUserValue = False),
      New AlarmMap(10, HardwareAlarm.AlarmType.HPUAccumulatorNotCharged, Function() Globals.Controller.HPU_acc_charged_enabled.PendingUserValue = False),
      New AlarmMap(12, HardwareAlarm.AlarmType.HPUOilTempratureHigh, Function() Globals.Controller.HPU_oil_temp_enabled.PendingUserValue = False),
      New AlarmMap(14, HardwareAlarm.AlarmType.HPUOilLevelLow, Function() Globals.Controller.HPU_oil_level_enabled.PendingUserValue = False),
      New AlarmMap(1, HardwareAlarm.AlarmType.HPUMotorNotRuning)
  }

  ' bit definitions for I5070+20n
  Private Shared _PMAlarmMap() As AlarmMap = New AlarmMap(1) _
  {
      New AlarmMap(0, HardwareAlarm.AlarmType.PinPositionOOT, Function() Globals.Controller.UseProcessMonitoring.PendingUserValue = False),
      New AlarmMap(1, HardwareAlarm.AlarmType.PressureControlOOT, Function() Globals.Controller.UseProcessMonitoring.PendingUserValue = False)
  }

    ''' <summary>
    ''' Bits produced by FieldsToBitmask from the two ready inputs: bit 0 when the first reads 0,
    ''' bit 1 when the second reads 1.
    ''' </summary>
    Private Shared _systemAlarmMap() As AlarmMap = New AlarmMap(1) _
    {
        New AlarmMap(0, HardwareAlarm.AlarmType.SystemNotReady),
        New AlarmMap(1, HardwareAlarm.AlarmType.SystemOutputError)
    }

    ''' <summary>
    ''' Shared by all instances; once one HPU poll exception has been logged the flag stays False,
    ''' so later HPU exceptions are swallowed without a log.
    ''' </summary>
    Private Shared _showHpuAlarmPollError As Boolean = True

  ''' <summary>
  ''' Built lazily in UpdateAlarms and rebuilt when the controller type or motor counts change.
  ''' </summary>
  Private _driveAlarmPoll As DriveAlarmPoll = Nothing
  ''' <summary>
  ''' Drive input addresses to poll, one per drive rather than per motor, plus the settings they
  ''' were built from so UpdateAlarms can tell when they are stale.
  ''' </summary>
  Private Class DriveAlarmPoll
    Public ReadOnly Addresses() As String
    Public ReadOnly MotorsPerDrive As Integer

    Private ReadOnly _maxMotors As Integer
    Private ReadOnly _numMotors As Integer
    Private ReadOnly _type As PMAC_Commands.ControllerType

    Public Sub New()
      Dim driveAddress As Integer

      _type = Globals.Controller._Type.IoValue
      _maxMotors = Globals.giMaxMotors.IoValue
      _numMotors = Globals.giNumMotors.IoValue

      ' A negative drive input address means there are no drive inputs; the empty list makes
      ' UpdateAlarms skip drive alarms.
      If Globals._a_drive_input < 0 Then
        ReDim Addresses(-1)
        MotorsPerDrive = 0
        Return
      End If

      ' total motors / num drives will tell us if there are drivers with multiple motors, but
      ' it will also mean that we want to poll fewer than one drive per motor, so it has to be at least 1
      MotorsPerDrive = _maxMotors / Globals._max_drives
      ' The division is floating point and rounds on assignment: 8 max motors over 4 drives gives
      ' 2, while 4 over 8 gives 0.5, which rounds to 0 and is raised to 1 here.
      If MotorsPerDrive = 0 Then
        MotorsPerDrive = 1
      End If
      driveAddress = Globals._a_drive_input
      With New List(Of String)
        ' One address per group of MotorsPerDrive motors: with 6 motors and 2 per drive, iMotor
        ' takes 1, 3, 5, giving three addresses that step by the drive PDO count.
        For iMotor As Integer = 1 To _numMotors Step MotorsPerDrive
          .Add(String.Format("ECAT[0].IO[{0}].DATA", driveAddress))
          driveAddress += Globals._input_drive_pdos
        Next

        Addresses = .ToArray
      End With
    End Sub

    ''' <summary>
    ''' True when any setting captured at construction differs from the current controller values.
    ''' </summary>
    Public Function IsNotCompatible() As Boolean
      Return _type <> Globals.Controller._Type.IoValue OrElse
             _numMotors <> Globals.giNumMotors.IoValue OrElse
             _maxMotors <> Globals.giMaxMotors.IoValue
    End Function
  End Class

  Private _motorAlarmPoll As MotorAlarmPoll = Nothing
  ''' <summary>
  ''' One Motor[n].Status[0] address per configured motor, numbered from 1, so array index 0 is
  ''' Motor[1].
  ''' </summary>
  Private Class MotorAlarmPoll
    Public ReadOnly Addresses() As String

    Private ReadOnly _maxMotors As Integer
    Private ReadOnly _numMotors As Integer
    Private ReadOnly _type As PMAC_Commands.ControllerType

    Public Sub New()
      _type = Globals.Controller._Type.IoValue
      _maxMotors = Globals.giMaxMotors.IoValue
      _numMotors = Globals.giNumMotors.IoValue

      ReDim Addresses(-1)
      With New List(Of String)
        For iMotor As Integer = 1 To _numMotors
          .Add(String.Format("Motor[{0}].Status[0]", iMotor))
        Next

        Addresses = .ToArray
      End With
    End Sub

    Public Function IsNotCompatible() As Boolean
      Return _type <> Globals.Controller._Type.IoValue OrElse
             _numMotors <> Globals.giNumMotors.IoValue OrElse
             _maxMotors <> Globals.giMaxMotors.IoValue
    End Function
  End Class

  ''' <summary>
  ''' Sets bit i when fields(i) equals alarmValues(i). Example: fields {0, 1} against {0, 1} gives 1
  ''' + 2 = 3; fields {1, 1} gives 2. alarmValues needs at least as many items as fields.
  ''' </summary>
  Private Function FieldsToBitmask(fields() As Double, alarmValues() As Double) As Long
    Dim bitmask As Long = 0
    Dim bitflag As Long = 1

    For iField As Integer = 0 To fields.Count - 1
      If fields(iField) = alarmValues(iField) Then
        bitmask += bitflag
      End If
      bitflag += bitflag
    Next
    Return bitmask
  End Function

  ''' <summary>
  ''' Emits only changes: for each map entry it compares the alarm manager's current state with the
  ''' desired state and adds a Raise or Clear when they differ. Motor -1 marks a system alarm that
  ''' skips the motor-enabled check; for a real motor, being disabled forces the alarm clear.
  ''' Example: bit 28 set, motor enabled, not ignored, not yet raised gives a Raise; the next call
  ''' with the bit still set adds nothing.
  ''' </summary>
  Private Sub CheckAlarms(iMotor As Integer, currentAlarms As Long, alarmMap() As AlarmMap, alarmList As List(Of HardwareAlarm))
    For Each map As AlarmMap In alarmMap
      With map
        Dim isInAlarm As Boolean = HardwareAlarmManager.Current.IsInAlarm(.Alarm, iMotor)
        Dim shouldBeInAlarm As Boolean = (iMotor = -1 OrElse Globals.Controller._enabled(iMotor).IoValue) AndAlso (.ShouldIgnore = False) AndAlso ((currentAlarms And .Bitmask) <> 0)

        If isInAlarm <> shouldBeInAlarm Then
          alarmList.Add(New HardwareAlarm(iMotor, .Alarm, If(shouldBeInAlarm, HardwareAlarm.AlarmChange.Raise, HardwareAlarm.AlarmChange.[Clear])))
        End If
      End With
    Next
  End Sub

  ''' <summary>
  ''' Polls each alarm source in a fixed order and returns the raise/clear changes. A failed motor,
  ''' drive or ready read returns an empty array at once, dropping changes found earlier in the
  ''' call; they are found again on the next poll because CheckAlarms diffs against the manager's
  ''' state. HPU failures are caught instead, and the other sources still run.
  ''' </summary>
  Public Function UpdateAlarms() As HardwareAlarm()

    Dim alarms As New List(Of HardwareAlarm)
    Dim alarmfields() As Double
    Dim currentAlarms As Double

    If Globals.Controller IsNot Nothing AndAlso
       Globals.Controller.Capabilities.SupportsHPU(ValueSelector.LiveValue) AndAlso
       Globals.Controller.HPU_available.IoValue Then

      Try
            ' The simulator exposes the pump status word as an EtherCAT input and the live
            ' controller as a Ddata word; a failed read ends the whole poll with no changes.
            If Globals.TheRunMode = Globals.RunMode.NewSimulator Then
                If Not GetValue(String.Format("ecat[0].IO[{0}].data", Globals._a_imm_status), currentAlarms) Then
                    Return New HardwareAlarm() {}
                End If
            Else
                If Not GetValue(String.Format("sys.Ddata[{0}]", Globals._a_imm_status), currentAlarms) Then
                    Return New HardwareAlarm() {}
                End If
            End If

            ' The HPU status bits are set while their signal is good, so an alarm is a clear bit.
            CheckAlarms(-1, Not CLng(currentAlarms), _immHPUMap, alarms)
      Catch ex As Exception
        ' ignore exceptions the first time we get one so we can try to recover from them
        If _showHpuAlarmPollError Then
          _showHpuAlarmPollError = False
          DebugItNow(ex)
        End If
      End Try
    End If

    ' Motor status bits are read only against a live controller.
    If Globals.TheRunMode = Globals.RunMode.LiveController Then
      If _motorAlarmPoll Is Nothing OrElse _motorAlarmPoll.IsNotCompatible Then
        _motorAlarmPoll = New MotorAlarmPoll
      End If
      If _motorAlarmPoll.Addresses.Length > 0 Then
        ' Status words come back as hex assignments, hence the HexVarAssignment reply format.
        alarmfields = GetValue(_motorAlarmPoll.Addresses.ToList, ResponseType.HexVarAssignment)

        If alarmfields Is Nothing OrElse Not alarmfields.Length = _motorAlarmPoll.Addresses.Length Then
          Return {}
        End If

        For iMotor As Integer = 0 To Globals.giNumMotorsMinusOne
          CheckAlarms(iMotor, CLng(alarmfields(iMotor)), _motorHardwareAlarmMap2, alarms)
        Next
      End If
    End If

    If _driveAlarmPoll Is Nothing OrElse _driveAlarmPoll.IsNotCompatible Then
      _driveAlarmPoll = New DriveAlarmPoll
    End If
    If _driveAlarmPoll.Addresses.Length > 0 Then
      alarmfields = GetValue(_driveAlarmPoll.Addresses)

      If alarmfields Is Nothing OrElse Not alarmfields.Length = _driveAlarmPoll.Addresses.Length Then
        Return {}
      End If

      For iMotor As Integer = 0 To Globals.giNumMotorsMinusOne
        ' Motors sharing a drive read the same word: with 2 motors per drive, motors 0 and 1 use
        ' field 0 and motors 2 and 3 use field 1.
        CheckAlarms(iMotor, CLng(alarmfields(iMotor \ _driveAlarmPoll.MotorsPerDrive)), _motorHardwareAlarmMap, alarms)
      Next
    End If

    For iMotor As Integer = 0 To Globals.giNumMotorsMinusOne
      ' pendingcontrolOOT is cleared when XGSI is written, so we have to hold onto the pending state here or it will clear out on the next processing loop
      Dim PendingPinPositionOOT As Long = Globals.gActiveSetup.ProcessMonitoring.GetPMAlarmBitmask(iMotor)
      ' This bitmask comes from the active setup rather than the controller, so these alarms are
      ' checked in every run mode.
      CheckAlarms(iMotor, PendingPinPositionOOT, _PMAlarmMap, alarms)
    Next

    If Globals.Controller IsNot Nothing Then
      ' Reads two consecutive ready inputs in one command so the reply can be checked for exactly
      ' two values.
      alarmfields = GetValue({String.Format("ECAT[0].IO[{0}].DATA", Globals._a_imm_ready), String.Format("ECAT[0].IO[{0}].DATA", Globals._a_imm_ready + 1)})

      If alarmfields Is Nothing OrElse Not alarmfields.Length = 2 Then
        Return {}
      End If
      CheckAlarms(-1, FieldsToBitmask(alarmfields, {0.0R, 1.0R}), _systemAlarmMap, alarms)
    End If

    Return alarms.ToArray
  End Function
#End Region

#Region " IVariable Support "
    ''' <summary>
    ''' Symbolic variables resolved through IVariableLookup to controller names and conversion
    ''' factors; derived classes read and format them through the abstract members below.
    ''' </summary>
    Public Enum IVariable
        I10
        I108
        I5049
    End Enum

    Protected Class IVariableInfo
        Public ReadOnly Name As String
        Public ReadOnly ConversionFactor As Single

        Public Sub New(name As String, conversionFactor As Single)
            Me.Name = name
            Me.ConversionFactor = conversionFactor
        End Sub
    End Class

    Protected Shared IVariableLookup As Dictionary(Of IVariable, IVariableInfo) = New Dictionary(Of IVariable, IVariableInfo)

    ''' <summary>
    ''' Fills the lookup once, before any shared member is used.
    ''' </summary>
    Shared Sub New()
        InitializeIVariableSupport()
    End Sub

    Public Shared Function GetIVariableName(variable As IVariable) As String
        Return IVariableLookup(variable).Name
    End Function

    Private Shared Sub InitializeIVariableSupport()
        IVariableLookup.Add(IVariable.I10, New IVariableInfo("Sys.ServoPeriod", 8388608.0!))
        IVariableLookup.Add(IVariable.I108, New IVariableInfo("Motor[1].PosSF", 1.0!))
        IVariableLookup.Add(IVariable.I5049, New IVariableInfo("Gather.Period", 1.0!))
    End Sub

    Public MustOverride Function GetIVariable(variable As IVariable) As Integer

    Public MustOverride Function GetIVariableOutputValue(variable As IVariable, value As Integer) As String
#End Region

    ''' <summary>
    ''' Reads one value and converts it to T; succeeds only when the reply holds exactly one value.
    ''' Enums go through Int32 first because Convert.ChangeType cannot target an enum type. A
    ''' conversion failure is logged and returns False with value left as it was.
    ''' </summary>
    Public Function GetValue(Of T)(command As String, ByRef value As T) As Boolean

        Dim values() As Double

        values = GetValue(command)
        Try

            If values IsNot Nothing AndAlso
               values.Length = 1 Then

                If GetType(T).IsEnum Then
                    value = CType(Convert.ChangeType(values(0), GetType(Int32)), T)
                Else
                    value = CType(Convert.ChangeType(values(0), GetType(T)), T)
                End If

                Return True
            End If
        Catch ex As Exception
            DebugItNow(String.Format("Error converting {0} to {1}", value, GetType(T)))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Initializes the IoVar only when the read succeeds; otherwise it is left untouched.
    ''' </summary>
    Public Sub GetValue(Of T As IComparable)(ioVar As IoVar(Of T))
        Dim value As T

        If GetValue(Of T)(ioVar.ProcessName, value) Then
            ioVar.Initialize(value)
        End If
    End Sub

    ''' <summary>
    ''' Requests a contiguous range in one command, e.g. prefix "P", first 10, count 5 gives
    ''' "P10..14". Returns Nothing unless exactly count values come back.
    ''' </summary>
    Public Function GetValue(prefix As String, firstIndex As Integer, count As Integer) As Double()
        Dim itemList As String = String.Format("{0}{1}..{2}", prefix, firstIndex, firstIndex + count - 1)
        Dim value As Double()

        value = GetValue(itemList)
        If value Is Nothing OrElse value.Length <> count Then
            Return Nothing
        End If
        Return value
    End Function

    ''' <summary>
    ''' Same range form with one character on each side: prefix 'A', first 1, count 3, suffix 'B'
    ''' gives "A1..3B".
    ''' </summary>
    Public Function GetValue(prefix As Char, firstIndex As Integer, count As Integer, suffix As Char) As Double()
        Dim itemList As String = String.Format("{0}{1}..{2}{3}", prefix, firstIndex, firstIndex + count - 1, suffix)
        Dim value As Double()

        value = GetValue(itemList)
        If value Is Nothing OrElse value.Length <> count Then
            Return Nothing
        End If
        Return value
    End Function

    ''' <summary>
    ''' Joins names with spaces so they go out as one command.
    ''' </summary>
    Public Function GetValue(variables As IEnumerable(Of String)) As Double()
        Return GetValue(String.Join(" ", variables))
    End Function

    ''' <summary>
    ''' All-or-nothing batch read: variables are initialized only when the reply has exactly one
    ''' value per variable, taken in the order the names were sent.
    ''' </summary>
    Public Function GetValue(Of T As IComparable)(variables As IEnumerable(Of IoVar(Of T))) As Boolean
        Dim addresses As List(Of String) = New List(Of String)
        Dim values() As Double

        For i As Int32 = 0 To variables.Count - 1
            addresses.Add(variables(i).ProcessName)
        Next i

        values = GetValue(CType(addresses, IEnumerable(Of String)))

        If values Is Nothing OrElse
           values.Length <> variables.Count Then
            Return False
        End If
        For i As Int32 = 0 To variables.Count - 1
            variables(i).Initialize(Convert.ChangeType(values(i), GetType(T)))
        Next i
        Return True
    End Function

    ''' <summary>
    ''' Picks the reply format: a one-character command that is not a letter expects a bare value;
    ''' anything else expects name=value lines.
    ''' </summary>
    Public Function GetValue(command As String) As Double()
        Dim value As Double()
        Dim responseType As ResponseType

        If command.Length <= 1 AndAlso
           Not Char.IsLetter(command(0)) Then

            responseType = ResponseType.SingleValue
        Else
            responseType = ResponseType.VarAssignment
        End If
        value = GetValue(command, responseType)

        Return value
    End Function

    ''' <summary>
    ''' Same all-or-nothing batch read, with the reply format chosen by the caller.
    ''' </summary>
    Public Function GetValue(Of T As IComparable)(variables As IEnumerable(Of IoVar(Of T)), Response As ResponseType) As Boolean
        Dim address As List(Of String) = New List(Of String)
        Dim values() As Double

        For i As Int32 = 0 To variables.Count - 1
            address.Add(variables(i).ProcessName)
        Next i

        values = GetValue(address, Response)

        If values Is Nothing OrElse
           values.Length <> variables.Count Then
            Return False
        End If
        For i As Int32 = 0 To variables.Count - 1
            variables(i).Initialize(Convert.ChangeType(values(i), GetType(T)))
        Next i
        Return True

    End Function

    Public Function GetValue(command As List(Of String), Response As ResponseType) As Double()

        Return GetValue(String.Join(" ", command), Response)

    End Function

  ''' <summary>
  ''' Splits the reply on line feeds and parses each line by responseType. NegativeInfinity marks a
  ''' line that could not be parsed; any such line, or a thrown parse error, logs the whole reply
  ''' and returns Nothing, so callers get every value or none. An empty or whitespace reply also
  ''' returns Nothing.
  ''' </summary>
  Protected Function ParseResponse(response As String, responseType As ResponseType) As Double()
    Dim values As New List(Of Double)

    If String.IsNullOrWhiteSpace(response) Then
      Return Nothing
    End If

        For Each rawValue As String In response.Trim.Split(ControlChars.Lf)
            Dim actualValue As Double = Double.NegativeInfinity

            rawValue = rawValue.Trim
            Try
                Select Case responseType
                    ' Lines that are neither one of these tokens nor start with "X" keep the
                    ' sentinel and fail the reply.
                    Case ResponseType.AxisReport
                        If rawValue = "No Motors" OrElse
                           rawValue = "No data to display" OrElse
                           rawValue.ToUpper.Contains("OUT OF RANGE NUMBER") Then
                            ' this is not real reponse text, this is a special token that is injected during offline operations to show users a reason so that a null value isn't returned and treated as a communications error
                            actualValue = Double.NaN
                        ElseIf rawValue(0) = "X"c Then
                            'NOTE: seperate the axis number from the units
                            actualValue = Serializer.FromIo(Of Double)(rawValue.Substring(1))
                        End If

                    Case ResponseType.VarAssignment
                        ' A line with no '=' or several of them keeps the sentinel and fails the
                        ' reply.
                        Dim valueParts As String() = rawValue.Split("="c)
                        If valueParts.Count = 2 Then
                            'NOTE: seperate the left hand side of the assignment (var description data) and the right hand side (value)
                            actualValue = Serializer.FromIo(Of Double)(valueParts(1).Trim)
                        End If

                    ' The text after '=' has its '$' turned into a space and is trimmed, then read
                    ' as hex: "$1A" becomes "&H1A", which is 26.
                    Case ResponseType.HexVarAssignment
                        Dim valueParts As String() = rawValue.Split("="c)
                        If valueParts.Count = 2 Then
                            'NOTE: seperate the left hand side of the assignment (var description data) and the right hand side (value)
                            actualValue = Serializer.FromIo(Of Double)(CDbl("&H" + (valueParts(1).Replace("$"c, " "c).Trim)).ToString)
                        End If

                    Case ResponseType.SingleValue
                        actualValue = Serializer.FromIo(Of Double)(rawValue)

                    Case Else
                        ' The empty Catch below swallows this, so an unknown type ends with the
                        ' sentinel and a logged Nothing.
                        Throw New NotImplementedException(String.Format("Unexpected ResponseType {0}", responseType))

                End Select
            Catch
            End Try

            ' IsInfinity also rejects a parsed positive infinity.
            If Double.IsInfinity(actualValue) Then
                Me.Log.Error(String.Format("Received bad {0} response: {1}", responseType, response))
                Return Nothing
            End If

            values.Add(actualValue)

        Next

        Return values.ToArray
    End Function

  ''' <summary>
  ''' Reuses the variable's own serialized text as the right-hand side of the assignment.
  ''' </summary>
  Public Shared Function BuildSetCommand(committableVar As CommittableVarBase) As String
    Return BuildSetCommand(Of String)(committableVar.ProcessName, committableVar.ToIoString)
  End Function

  ''' <summary>
  ''' Produces "name=value", with the value written by Serializer.ToIo.
  ''' </summary>
  Public Shared Function BuildSetCommand(Of T)(variable As String, value As T) As String
        Return variable & "=" & Serializer.ToIo(value)
    End Function

    Public Sub SendCommand(Of T)(variable As String, value As T)
        SendCommand(BuildSetCommand(Of T)(variable, value))
    End Sub

    ''' <summary>
    ''' Joins the commands with spaces into one transmission with the default timeout.
    ''' </summary>
    Public Sub SendCommand(commands As IEnumerable(Of String))
        SendCommand(String.Join(" ", commands), _defaultResponseTimeout)
    End Sub

    Public Sub SendCommand(command As String)
        SendCommand(command, _defaultResponseTimeout)
    End Sub

    ''' <summary>
    ''' Sends a control key over the motor range and parses an axis report, one "X" line per motor.
    ''' One motor sends "&amp;1" plus the key; more send "&amp;1..N" plus the key, e.g. three motors
    ''' give "&amp;1..3" followed by the key. Returns Nothing when no motors are configured or the
    ''' reply fails to parse.
    ''' </summary>
    Public Function SendCntrlCommand(key As Char) As Double()
        If giNumMotors > 0 Then
            If giNumMotors = 1 Then
                ' This does not sound right, but is.  One axis - don't provide a range.  Controller gives bad value if you give just one axis.
                Return GetValue(String.Format("&1{0}", key), ResponseType.AxisReport)
            Else
                Return GetValue(String.Format("&1..{0}{1}", giNumMotors, key), ResponseType.AxisReport)
            End If
        End If
        Return Nothing
    End Function

    Public Function ReadRecipeName() As String
        Return QParameters.ReadSetupName()
    End Function

    Public Overridable Sub WriteRecipeName(name As String)
        QParameters.WriteSetupName(name)
    End Sub

    Public MustOverride Function StartServer(Optional recipe As String = Nothing) As Boolean
  Public MustOverride Sub StopServer()

    Public MustOverride Function Connect() As ConnectionResult
  Public Enum ConnectionResult
        NotConnected
        Connected
        SevereFailure
    End Enum
    Public MustOverride Sub Close()

    Public Event Disconnect(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Used by every SendCommand overload that takes no timeout.
    ''' </summary>
    Private Const _defaultResponseTimeout As Int32 = 1000 ' 1 second

    Public MustOverride Sub SendCommand(command As String, timeout As Integer)
    Public MustOverride Sub RefreshSetup()
    ''' <summary>
    ''' Reply formats ParseResponse understands: HexVarAssignment reads a '$' hex value after '=',
    ''' VarAssignment a decimal value after '=', AxisReport lines starting with "X", SingleValue a
    ''' bare number per line.
    ''' </summary>
    Public Enum ResponseType
        HexVarAssignment
        VarAssignment
        AxisReport
        SingleValue
    End Enum

    ''' <summary>
    ''' Every read in this class ends here; the callers treat Nothing, or a count that does not
    ''' match the request, as a failed read.
    ''' </summary>
    Public MustOverride Function GetValue(command As String, responseType As ResponseType) As Double()

    Public Const PressureCounts As Int32 = 15000

    ''' <summary>
    ''' Derived classes call this to raise Disconnect, since an event can only be raised by its
    ''' declaring class.
    ''' </summary>
    Protected Overridable Sub OnDisconnect(e As EventArgs)
        RaiseEvent Disconnect(Me, e)
    End Sub

    Public MustOverride Function GetExtraAi(aiIDs As IEnumerable(Of Integer)) As Double()
    Public MustOverride Function GetPressure(aiIDs As IEnumerable(Of Integer)) As Double()
    Public MustOverride Function GetPosition(aiIDs As IEnumerable(Of Integer)) As Double()
    Public MustOverride Function GetOutputCommand(aiIDs As IEnumerable(Of Integer)) As Double()
    Public MustOverride Function GetCurrentValue() As Double()

#Region "Data Gathering"
    ''' <summary>
    ''' Derived classes build the gather list for the given AI ids; the same GatherDataList is
    ''' passed to StartGathering and GetGatherSamples, which takes a source type and index.
    ''' </summary>
    Public MustOverride Function BuildGatherList(aiIDs As IEnumerable(Of Integer)) As GatherDataList
    Public MustOverride Sub ClearGatherDataAvailable()

  Public MustOverride Function CollectGatherData() As GatherDataSample
    Public MustOverride Function GetGatherSamples(gatherList As GatherDataList, gatherSample As GatherDataSample, sourceType As GatherVariableType, sourceIndex As Integer) As Double()

    Public MustOverride Function IsGatherDataAvailable() As Boolean
    Public MustOverride Sub StartGathering(ByVal gatherList As GatherDataList)

    ''' <summary>
    ''' Empty hook that Dispose calls once; derived classes override it to release what they hold.
    ''' </summary>
    Protected Overridable Sub DisposeServer(disposing As Boolean)
    End Sub
#End Region

    Public MustOverride Function GetDeviceAddress() As String
  Public MustOverride Sub SavePolledData(ByVal sourceType As GatherVariableType, ByVal sourceIndex As Int32, ByVal value As Double)
#Region "Feature Control"
    Public MustOverride Function GetMoldMgrState() As Globals.FeatureState
    Public MustOverride Function SetMoldMgrState(value As Globals.FeatureState) As Boolean
#End Region
#Region "IDisposable Support"
    Private disposedValue As Boolean

    ''' <summary>
    ''' disposedValue makes repeated Dispose calls run DisposeServer only once.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Me.DisposeServer(disposing)

            Me.disposedValue = True
        End If
    End Sub

    ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
