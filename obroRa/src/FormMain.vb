' Applies a parameter set by index; for the "Cycle" type it stores the index in a controller user
' variable, activates that set and logs its profile name.
Imports obroRa.PMAC
Imports Microsoft.SqlServer
Imports RALBETO.Framework.Core
Imports System.Data.SqlClient
Imports RALBETO.Framework.Threading


Partial Public Class FormMain
    Public Sub SelectInstantParams(ParamsIdx As Integer, ParamsType As String)
        Select Case (ParamsType)
            Case "Cycle"
                Globals.Controller.UserVars.UsrCycleParamsIdx.UserValue = ParamsIdx
                Globals.CycParams.SetParam(ParamsIdx)
                Globals.LogRoot.CycleParams.SelectedProfile = CycParams.GetParam(ParamsIdx).ProfileName
            ' Any other type is ignored.
            Case Else
        End Select
    End Sub

End Class
