' Polls the device server for the extra analog inputs, scales each reading and passes the results
' to the card display, whose layout comes from a helper.
Imports RALBETO.Framework.Device

Imports Splat

Partial Public Class ucInterfaceSignalsExtraAnalogInputs
    Inherits CardDisplay
    Implements IEnableLogger
    Private _testData As List(Of Double)
    Private _increment As Integer

    Sub New()
        _testData = GetTestData().Select(Function(d As CardInfo) CDbl(d.Counts)).ToList()
    End Sub

    Protected Overrides Sub PollingActionHandler(sender As Object, e As EventArgs)
        ' Asks for inputs 1 through _max_xai. Each value is divided by 1500 for display, so a
        ' reading of 3000 shows as 2.
        Dim valuesFromPmac As IEnumerable(Of Double) = ConnectionMgr.Current.DeviceServer.GetExtraAi(Enumerable.Range(1, _max_xai))
        UpdateDisplay(ucInterfaceSignalsHelpers.GetAnalogValues(valuesFromPmac, Function(d As Double) d / 1500))
    End Sub

    Protected Overrides Sub BuildDisplay()
        BuildDisplay(ucInterfaceSignalsHelpers.GetXaiLayout(1, 4, 1, 1))
    End Sub

End Class
