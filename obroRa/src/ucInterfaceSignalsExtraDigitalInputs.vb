' Reads each extra digital input from its EtherCAT IO data point and shows the values as 0/1
' states in a card that has no counts column.
Imports RALBETO.Framework.Device
Imports Splat

Partial Public Class ucInterfaceSignalsExtraDigitalInputs
    Inherits CardDisplay
    Implements IEnableLogger

    Protected Overrides Sub PollingActionHandler(sender As Object, e As EventArgs)
        Dim values As New List(Of Integer)
        Dim digValue As Integer
        Dim pmacIOPointNumber As Integer
        For j = 1 To _max_xdi
            ' Point numbers start at _a_xdi. For example, with _a_xdi = 10 and _max_xdi = 3,
            ' points 10, 11 and 12 are read.
            pmacIOPointNumber = _a_xdi + j - 1
            ConnectionMgr.Current.DeviceServer.GetValue(Of Integer)(String.Format("ECAT[0].IO[{0}].Data", pmacIOPointNumber), digValue)
            values.Add(digValue)
        Next
        UpdateDisplay(ucInterfaceSignalsHelpers.GetDigitalValues(values))

    End Sub

    Protected Overrides Sub BuildDisplay()
        MeasurementIsDigital = True
        BuildDisplay(ucInterfaceSignalsHelpers.GetDigitalLayout(1, 1))
        HideCountsColumn()
        SetMeasurementTitle(LanguageI18N.I18N_StateZeroOrOne)
    End Sub

End Class
