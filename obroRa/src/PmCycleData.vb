' Stores one monitor result for a motor and cycle: the monitor type, the tolerance result, when it
' was recorded and whether it was out of tolerance. The constructor sets every field, and the
' read-only properties only return them, so an instance never changes after it is created.
Imports RALBETO.Framework.Core

Public Class PmCycleData
  Public Sub New(
      ByVal plottingTraceName As RALBETO.Framework.Core.PM_MonitorType,
      ByVal motorId As Integer,
      ByVal cycleNumber As Integer,
      ByVal toleranceResult As Double,
      ByVal timeStamp As Date,
      ByVal outOfTolerance As Boolean
  )
    ' The monitor type comes in under the name plottingTraceName, is kept in pmMonitorType and is
    ' returned by PlottingTraceName.
    Me.pmMonitorType = plottingTraceName
    Me._motorId = motorId
    Me._cycleNumber = cycleNumber
    Me._toleranceResult = toleranceResult
    Me._timeStamp = timeStamp
    Me._outOfTolerance = outOfTolerance
  End Sub

  Private pmMonitorType As RALBETO.Framework.Core.PM_MonitorType
  Private _motorId As Integer
  Private _cycleNumber As Integer
  Private _toleranceResult As Double
  Private _timeStamp As Date
  Private _outOfTolerance As Boolean


  Public ReadOnly Property PlottingTraceName As PM_MonitorType
    Get
      Return pmMonitorType
    End Get
  End Property
  Public ReadOnly Property MotorId As Integer
    Get
      Return _motorId
    End Get
  End Property
  Public ReadOnly Property CycleNumber As Integer
    Get
      Return _cycleNumber
    End Get
  End Property
  Public ReadOnly Property ToleranceResult As Double
    Get
      Return Me._toleranceResult
    End Get
  End Property
  Public ReadOnly Property TimeStamp As Date
    Get
      Return _timeStamp
    End Get
  End Property
  ''' <summary>
  ''' The flag is stored exactly as the caller passed it and is not derived from ToleranceResult.
  ''' </summary>
  Public ReadOnly Property OutOfTolerance() As Boolean
    Get
      Return Me._outOfTolerance
    End Get
  End Property

End Class
