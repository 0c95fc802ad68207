''' <summary>
''' The line style each kind of run-data trace (RALBETO.Framework.Core.PlottingTrace) is drawn
''' with.
''' </summary>
Public NotInheritable Class PlottingTraceLines
    Public Shared Function GetLineStyle(traceName As String) As LineStyle
        Select Case traceName
            Case "Start of Injection 1", "Start of Injection 2", "Start of Injection 3" : Return LineStyle.Dash
            Case "Pressure Profile" : Return LineStyle.Dot
            Case Else : Return LineStyle.Solid
        End Select
    End Function
End Class
