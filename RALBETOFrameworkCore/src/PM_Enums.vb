''' <summary>
''' Relates monitor types to motor parameters. ToMotorParam converts PinPosition and PressureControl
''' and throws for any other value. IsMotorParam returns True only for PressureControl.
''' </summary>
Public Module PM_Enums

  <System.Runtime.CompilerServices.Extension()>
  Public Function ToMotorParam(ByVal pmMonitorType As PM_MonitorType) As PM_MotorParam
    Select Case pmMonitorType
      Case PM_MonitorType.PinPosition
        Return PM_MotorParam.PinPosition
      Case PM_MonitorType.PressureControl
        Return PM_MotorParam.PressureControl
      Case Else
        Throw New Exception("PM_MonitorType")
    End Select
  End Function

  Public Function IsMotorParam(ByVal pmMonitorType As PM_MonitorType) As Boolean
    Select Case pmMonitorType
      Case PM_MonitorType.PinPosition
        Return False
      Case PM_MonitorType.PressureControl
        Return True
    End Select
    Return False
  End Function
End Module
