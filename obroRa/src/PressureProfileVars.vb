''' <summary>
''' Profile pressure and time variables: the pressure one takes its analog input ID from the motor
''' index in MajorIndex, and both call ResetPendingUserValue after base initialization.
''' </summary>
Public Class PressureProfilePressureVar
    Inherits PressureVar

    Protected Overrides ReadOnly Property AiID As Integer
        Get
            Return GlobalAiObj.AiID(MajorIndex)
        End Get
    End Property

    Public Overrides Sub Initialize(value As Single)
        MyBase.Initialize(value)
        ResetPendingUserValue()
    End Sub
End Class

Public Class PressureProfileTimeVar
    Inherits IoVar(Of Single)

    Public Overrides Sub Initialize(value As Single)
        MyBase.Initialize(value)
        ResetPendingUserValue()
    End Sub
End Class
