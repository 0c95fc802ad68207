' Converts PmCycleData records to and from one tab-separated line, and builds sample records.
' ToStorageString writes six fields in the order ToPmCycleData reads them back: trace name, motor
' id, cycle number, tolerance to two decimals, sortable timestamp, and out-of-tolerance flag.
Imports System.Net.Security
Imports RALBETO.Framework.Core
Imports RALBETO.Framework.Threading

Public Module PmCycleDataExt

    <Runtime.CompilerServices.Extension>
    Function ToStorageString(ByVal pm_cycle_data As PmCycleData) As String
        Return $"{pm_cycle_data.PlottingTraceName}{vbTab}{pm_cycle_data.MotorId}{vbTab}{pm_cycle_data.CycleNumber}{vbTab}{pm_cycle_data.ToleranceResult.ToString("0.00")}{vbTab}{pm_cycle_data.TimeStamp.ToString("s")}{vbTab}{pm_cycle_data.OutOfTolerance}"
    End Function

    <Runtime.CompilerServices.Extension>
    Function ToPmCycleData(ByVal serialized As String) As PmCycleData
        Try
            Dim tokenized = serialized.Split(vbTab)
            Return New PmCycleData(
            [Enum].Parse(GetType(PM_MonitorType), tokenized(0)),
            Integer.Parse(tokenized(1)),
            Integer.Parse(tokenized(2)),
            Double.Parse(tokenized(3)),
            DateTime.Parse(tokenized(4)),
            Boolean.Parse(tokenized(5)))
        Catch ex As Exception
            ' Short, malformed or null input yields Nothing instead of an exception, so callers
            ' must check the result.
            Return Nothing
        End Try
    End Function


    Function MakeTestData(ByVal first_cycle As Integer, ByVal last_cycle As Integer) As List(Of PmCycleData)
        Dim test_data = New List(Of PmCycleData)
        ' last_cycle is exclusive: cycles 1 to 3 give cycles 1 and 2, times four motors, times two
        ' monitor types, which makes 16 records.
        For i As Integer = first_cycle To last_cycle - 1
            For j As Integer = 1 To 4
                ' The tolerance is motor over cycle, so motor 2 in cycle 4 gets 0.5.
                test_data.Add(New PmCycleData(PM_MonitorType.PinPosition, j, i, j / i, Date.Now, False))
                test_data.Add(New PmCycleData(PM_MonitorType.PressureControl, j, i, j / i, Date.Now, False))
            Next j
        Next i

        ' OrderBy is stable, so records within each trace keep their cycle-then-motor order.
        Return test_data.OrderBy(Function(pmc)
                                     Return pmc.PlottingTraceName
                                 End Function).ToList()

    End Function

End Module
