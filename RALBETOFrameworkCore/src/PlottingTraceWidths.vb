''' <summary>
''' The line width each kind of trace is drawn with.
''' </summary>
Public NotInheritable Class PlottingTraceWidths
    Public Shared Function GetWidth(traceName As String) As Single
        Select Case traceName
            Case "Pressure Profile", "Position" : Return 2
            Case Else : Return 1
        End Select
    End Function
End Class
