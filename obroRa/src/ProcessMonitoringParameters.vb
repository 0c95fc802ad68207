Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Core.CoreEnum


''' <summary>
''' Holds the process monitoring setup: the master file and flag settings, plus one PM_Motor per
''' motor slot, MaxMotors slots in all, each created by the constructor.
''' </summary>
Public Class ProcessMonitoringParameters
    ' Master Flag Setup
    Public Property MasterFileName As New PMMasterFileNameVar(Of String)
    Public Property SetInjectionInhibit As New SetupVar(Of Boolean)
    Public Property SetErrorSignal As New SetupVar(Of Boolean)
    Public Property NumCyclesToDisplay As New SetupVar(Of Integer)
    Public Property UseHistory As New SetupVar(Of Boolean)
    ' Cycle Flag
    Public MotorPM(MotorParameters.MaxMotors - 1) As PM_Motor


    ''' <summary>
    ''' Slot i gets a motor with ID i + 1, so slot 0 holds motor 1, and every slot is filled before
    ''' the constructor returns.
    ''' </summary>
    Public Sub New()
        For i As Integer = 0 To MotorPM.Length - 1
            MotorPM(i) = New PM_Motor(i + 1)
        Next
    End Sub
End Class

''' <summary>
''' One motor's monitoring setup: its ID and one PmType per monitored quantity, reached through the
''' default indexer.
''' </summary>
Public Class PM_Motor
    Private _id As Integer
    ''' <summary>
    ''' The indexer uses the enum's numeric value as the array index, so this order must match the
    ''' PM_MotorParam values.
    ''' </summary>
    Public PmTypes() As PmType = New PmType() {
            New PmType(PM_MotorParam.PinPosition),
            New PmType(PM_MotorParam.PressureControl)
            }

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Sub New(id As Integer)
        ' The ID is 1-based when the motor is created by ProcessMonitoringParameters.
        Me.ID = id
        For i As Integer = 0 To PmTypes.Length - 1

        Next
    End Sub

    ''' <summary>
    ''' The enum value is used directly as the array index, so a value with no matching PmTypes slot
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property PmType(pM_MonitorType As PM_MotorParam) As PmType
        Get
            Return PmTypes(pM_MonitorType)
        End Get
    End Property

    Public Shared Function IsArrayElement(element As System.Xml.XmlElement) As Boolean
        ' True only when the element's name is exactly PmMotor.
        Return element.Name = "PmMotor"
    End Function
End Class

''' <summary>
''' Holds one monitor type's settings for a motor. The type is fixed by the constructor, and every
''' display helper below reads pending user values.
''' </summary>
Public Class PmType
    Private _monitorType As PM_MotorParam
    Public ReadOnly Property MonitorType As PM_MotorParam
        Get
            Return _monitorType
        End Get
    End Property

    Sub New(monitor_type As PM_MotorParam)
        Me._monitorType = monitor_type
    End Sub


    Public Property Enabled As New SetupVar(Of Boolean)
    Public Property EndDelay As New SetupVar(Of Double)
    Public Property PM_EndTime As New SetupVar(Of PM_EndTime)
    Public Property NegativeTol As New SetupVar(Of Double)
    Public Property PlusTol As New SetupVar(Of Double)
    Public Property PM_StartTime As New SetupVar(Of PM_StartTime)
    Public Property StartDelay As New SetupVar(Of Double)

    Public Property TimeFilter As New SetupVar(Of Double)

    ReadOnly Property StartInfo As String
        Get
            ' Shows pending user values, which may not yet be applied. An unhandled start type
            ' throws.
            Select Case PM_StartTime.PendingUserValue
                Case RALBETO.Framework.Core.PM_StartTime.SOI
                    Return LanguageI18N.I18N_startOfInjection
                Case RALBETO.Framework.Core.PM_StartTime.FixedTime
                    ' The delay uses the default Double formatting, so 1.5 gives "1.5 sec".
                    Return String.Format("{0} sec", StartDelay.PendingUserValue)
                Case RALBETO.Framework.Core.PM_StartTime.StartOfProfile
                    Return LanguageI18N.I18N_startOfProfile
                Case Else
                    Throw New Exception(String.Format("PM_StartTime.{0} not handled", PM_StartTime.PendingUserValue))
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the StartInfo pattern for the end event and reads pending values. An end type
    ''' outside the three handled cases throws.
    ''' </summary>
    ReadOnly Property EndInfo As String
        Get
            Select Case PM_EndTime.PendingUserValue
                Case RALBETO.Framework.Core.PM_EndTime.EOI
                    Return LanguageI18N.I18N_endOfInjection
                Case RALBETO.Framework.Core.PM_EndTime.FixedTime
                    Return String.Format("{0} secs", EndDelay.PendingUserValue)
                Case RALBETO.Framework.Core.PM_EndTime.EndOfProfile
                    Return LanguageI18N.I18N_endOfMasterFile
                Case Else
                    Throw New Exception(String.Format("PM_EndTime.{0} not handled", PM_EndTime.PendingUserValue))
            End Select
        End Get
    End Property

    ReadOnly Property Status As String
        Get
            ' Reflects the pending Enabled value, not the applied one.
            If Enabled.PendingUserValue Then
                Return LanguageI18N.I18N_Enabled
            Else
                Return LanguageI18N.I18N_disabled
            End If
        End Get
    End Property

    Public Function TolMinus() As Double

        ' Only pressure tolerances are scaled, and only when bar is selected. Stored 100 shows as
        ' about 6.89. Position and other pressure units return the stored value.
        If IsPressureType() Then
            ' The stored setting is cast to the unit enum. Any unit other than BAR skips the
            ' Select and returns the stored value.
            Select Case CType(My.Settings.PressureUnits, Globals.PressureUnitsType)
                Case Globals.PressureUnitsType.BAR
                    ' 0.0689... is bar per psi, the factor that converts the stored psi value.
                    Return NegativeTol.PendingUserValue * 0.06894757598638535
            End Select
        End If
        Return NegativeTol.PendingUserValue
    End Function


    ''' <summary>
    ''' Mirrors TolMinus for the plus tolerance, so a stored 10 with bar selected gives about 0.69.
    ''' </summary>
    Public Function TolPlus() As Double

        If IsPressureType() Then
            Select Case CType(My.Settings.PressureUnits, Globals.PressureUnitsType)
                Case Globals.PressureUnitsType.BAR
                    Return PlusTol.PendingUserValue * 0.06894757598638535
            End Select
        End If
        Return PlusTol.PendingUserValue
    End Function


    ''' <summary>
    ''' Formats the minus tolerance as the number, a space and the unit text, which comes from
    ''' UnitSymbol.ToShortString.
    ''' </summary>
    Public Function ToleranceMinus() As String
        If IsPressureType() Then
            Select Case CType(My.Settings.PressureUnits, Globals.PressureUnitsType)
                Case Globals.PressureUnitsType.BAR
                    ' Two decimals: stored 50 shows as "3.45".
                    Return String.Format("{0} {1}", (NegativeTol.PendingUserValue * 0.06894757598638535).ToString("0.00"), UnitSymbol.ToShortString(AddressOf Globals.GetPressureUnits))
            End Select
        End If

        ' Position types and non-bar pressure units show the stored value unscaled, so a stored
        ' 0.1234 gives "0.12".
        Return String.Format("{0} {1}", NegativeTol.PendingUserValue.ToString("0.00"), UnitSymbol.ToShortString(AddressOf Globals.GetPressureUnits))

    End Function

    ''' <summary>
    ''' Mirrors ToleranceMinus for the plus tolerance, with the same bar scaling and two-decimal
    ''' format.
    ''' </summary>
    Public Function TolerancePlus() As String
        If IsPressureType() Then
            Select Case CType(My.Settings.PressureUnits, Globals.PressureUnitsType)
                Case Globals.PressureUnitsType.BAR
                    Return String.Format("{0} {1}", (PlusTol.PendingUserValue * 0.06894757598638535).ToString("0.00"), UnitSymbol.ToShortString(AddressOf Globals.GetPressureUnits))
            End Select
        End If

        Return String.Format("{0} {1}", PlusTol.PendingUserValue.ToString("0.00"), UnitSymbol.ToShortString(AddressOf Globals.GetPressureUnits))

    End Function
    ''' <summary>
    ''' Only PressureControl counts, and this decides whether the four tolerance methods above apply
    ''' bar scaling.
    ''' </summary>
    Public Function IsPressureType() As Boolean
        Return MonitorType = PM_MotorParam.PressureControl
    End Function

    ''' <summary>
    ''' Stored tolerances are in inches for pin position and psi for pressure. Any other type
    ''' throws.
    ''' </summary>
    ReadOnly Property UnitSymbol As StdUnitsEnum
        Get
            Select Case _monitorType
                Case PM_MotorParam.PinPosition
                    Return StdUnitsEnum.Inch
                Case PM_MotorParam.PressureControl
                    Return StdUnitsEnum.Psi
                Case Else
                    Throw New Exception(String.Format("PM_MonitorType{0} Not handled", _monitorType))
            End Select
        End Get
    End Property

    ReadOnly Property FilterTime As String
        Get
            ' One decimal: 0.25 shows as "0.3 sec" or "0.2 sec" depending on rounding of the
            ' underlying double.
            Return String.Format("{0} sec", TimeFilter.PendingUserValue.ToString("0.0"))
        End Get
    End Property

    ''' <summary>
    ''' True only when the element's name is exactly PmType.
    ''' </summary>
    Public Shared Function IsArrayElement(element As System.Xml.XmlElement) As Boolean
        Return element.Name = "PmType"
    End Function
End Class

''' <summary>
''' A master file name setting that stores only the file name part of a path and clears the trace
''' master file when that name changes.
''' </summary>
Public Class PMMasterFileNameVar(Of T As IComparable)
    Inherits SetupVar(Of String)

    ''' <summary>
    ''' Setting dir\part.mst stores part.mst. Setting the same name again from another folder
    ''' changes nothing, since only the names are compared.
    ''' </summary>
    Public Overrides Property PendingUserValue As String
        Set(value As String)
            ' Just store the file name
            value = IO.Path.GetFileName(value)
            ' Setting the same name again leaves the trace master file in place.
            If Not value = MyBase.PendingUserValue Then
                ' The new name is stored before the trace master file is cleared, so the clear
                ' runs after the value has changed.
                MyBase.PendingUserValue = value
                ' Clear the trace master file as a new master file has been selected
                PmShare.ClearTraceMasterFile()

            End If
        End Set
        Get
            ' Just return the file name as it's valid only in process
            Return MyBase.PendingUserValue
        End Get
    End Property

End Class
