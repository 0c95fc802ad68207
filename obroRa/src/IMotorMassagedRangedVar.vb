''' <summary>
''' A motor variable whose valid range (in controller units) is computed rather than stored.
''' </summary>
Public Interface IMotorMassagedRangedVar
    ReadOnly Property MinIoValue As Single
    ReadOnly Property MaxIoValue As Single
End Interface
