''' <summary>
''' The colours the traces of each kind are drawn in, in the cycle plots and in the run-data
''' viewer.
''' </summary>
Public NotInheritable Class PlottingTraceColors
    Public Shared ReadOnly Position As Color = Color.Lime
    Public Shared ReadOnly Velocity As Color = Color.Yellow
    Public Shared ReadOnly FollowingError As Color = Color.Orange
    Public Shared ReadOnly Current As Color = Color.Magenta
    Public Shared ReadOnly PressureProfile As Color = Color.Red
    Public Shared ReadOnly ScrewPosition1 As Color = Color.DeepSkyBlue
    Public Shared ReadOnly ScrewPosition2 As Color = Color.MediumPurple
    Public Shared ReadOnly StartOfInjection1 As Color = Color.White
    Public Shared ReadOnly StartOfInjection2 As Color = Color.LightGray
    Public Shared ReadOnly StartOfInjection3 As Color = Color.DarkGray
    Public Shared ReadOnly AnalogInput As Color = Color.Cyan
    Public Shared ReadOnly PM As Color = Color.White
    Public Shared ReadOnly PMTol As Color = Color.Gold
    Public Shared ReadOnly PMError As Color = Color.Red
    Public Shared ReadOnly PMPressureTol As Color = Color.Khaki
    Public Shared ReadOnly PressureControlError As Color = Color.OrangeRed

    ''' <summary>
    ''' One colour a pin (or analog input), repeating after the last.
    ''' </summary>
    Private Shared ReadOnly _palette As Color() = {Color.Red, Color.Cyan, Color.Yellow, Color.Lime, Color.Magenta, Color.Orange,
                                                   Color.DeepSkyBlue, Color.Pink, Color.GreenYellow, Color.Violet, Color.Gold, Color.Aquamarine}

    Public Shared Function PressureAxis(motorIndex As Integer) As Color
        Return GetColor(motorIndex)
    End Function

    ''' <summary>
    ''' The colour of the screw position of injection unit 1 or 2.
    ''' </summary>
    Public Shared Function ScrewPosition(injectionAssignment As Integer) As Color
        Return If(injectionAssignment = 2, ScrewPosition2, ScrewPosition1)
    End Function

    Public Shared Function GetColor(index As Integer) As Color
        Return _palette(Math.Abs(index) Mod _palette.Length)
    End Function

    ''' <summary>
    ''' The colour of a trace by its name (as the run-data files name them).
    ''' </summary>
    Public Shared Function GetColor(traceName As String) As Color
        Select Case traceName
            Case "Position" : Return Position
            Case "Velocity" : Return Velocity
            Case "Following Error" : Return FollowingError
            Case "Current" : Return Current
            Case "Pressure Profile" : Return PressureProfile
            Case "Screw Position 1" : Return ScrewPosition1
            Case "Screw Position 2" : Return ScrewPosition2
            Case "Start of Injection 1" : Return StartOfInjection1
            Case "Start of Injection 2" : Return StartOfInjection2
            Case "Start of Injection 3" : Return StartOfInjection3
            Case "Analog Input" : Return AnalogInput
            Case Else : Return Color.White
        End Select
    End Function
End Class
