''' <summary>
''' Holds the time and pressure variables for one step of a motor's pressure profile, both bound to
''' the motor index and given adjacent process names; a negative value in either marks the end of
''' the profile.
''' </summary>
Public Class PressureProfilePoint
    Public Pressure As PressureProfilePressureVar = New PressureProfilePressureVar
    Public Time As PressureProfileTimeVar = New PressureProfileTimeVar

    Public Sub New(motor As Integer, index As Integer)
        Pressure.MajorIndex = motor
        Time.MajorIndex = motor

        ' Each point takes two consecutive names, time first: motor 1, index 2 gives base 7034, so
        ' time is p7034 and pressure p7035.
        Dim base = 7000 + (motor * 30) + (index * 2)

        Pressure.ProcessName = $"p{base + 1}"
        Time.ProcessName = $"p{base}"
        Pressure.Initialize(-10)
        Time.Initialize(-10)
    End Sub

    Public Function IsTerminator(selector As ValueSelector) As Boolean
        ' Live checks read the IO side; any other selector checks the pending user values that
        ' Terminate sets.
        If selector = ValueSelector.LiveValue Then
            Return Time.IoValue < 0 OrElse Pressure.IoValue < 0
        End If

        Return Time.PendingUserValue < 0 OrElse Pressure.PendingUserValue < 0
    End Function

    Public Sub Terminate()
        Pressure.PendingUserValue = -1
        Time.PendingUserValue = -1
    End Sub
End Class
