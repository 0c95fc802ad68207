' Turns device readings into CardInfo values and generates the card, connector and pin layouts
' that card-based signal displays are built from. The helper class converts analog counts
' (optionally scaled) or digital words into CardInfo values, and yields layout sequences with card
' names, pin labels and running pin numbers. Each display subclass gets its layout from a helper
' in BuildDisplay. On each poll it asks the device server for channels 1 to _max_xai and passes
' the values, divided by 1500, to UpdateDisplay.
Imports Splat

Public Class ucInterfaceSignalsHelpers

    Public Shared Function GetAnalogValues(ByVal counts As IEnumerable(Of Double), Optional ByVal conversionAction As Func(Of Double, Double) = Nothing) As IEnumerable(Of CardInfo)
        If counts Is Nothing Then Return Nothing
        ' The first argument is the converted value, or the raw value if there is no conversion,
        ' and the second is the raw count rounded by CInt. For example, 3000 with d / 1500 gives
        ' CardInfo(2.0, 3000).
        Return (From c As Double In counts Select New CardInfo(If(conversionAction IsNot Nothing, conversionAction(c), c), CInt(c)))
    End Function

    Public Shared Function GetDigitalValues(ByVal values As IEnumerable(Of Integer)) As IEnumerable(Of CardInfo)
        If values Is Nothing Then Return Nothing
        ' BitArray lays out each integer's 32 bits, lowest bit first, so index i belongs to
        ' integer i \ 32.
        Dim bits As IEnumerable(Of Boolean) = New BitArray(values.ToArray).OfType(Of Boolean)()
        ' Only the low 16 bits of each integer are kept, so two integers give 32 CardInfo values.
        Return From v As Boolean In bits.Where(Function(v As Boolean, i As Integer) i Mod 32 < 16) Select New CardInfo(v)
    End Function

    Public Shared Iterator Function GetXaiLayout(ByVal connectorPinStart As Integer, ByVal connectorPinIncrement As Integer, ByVal cardStart As Integer, ByVal cardIncrement As Integer) As IEnumerable(Of CardInfo)
        Dim sensorCount As Integer = connectorPinStart
        ' CInt rounds the card limit rather than truncating it, and each card yields eight
        ' entries: A1, B1, A3, B3, A5, B5, A7, B7.
        For card As Integer = cardStart To CInt(_max_xai / 8) Step cardIncrement
            For x As Integer = 1 To 8 Step 2
                Yield New CardInfo(String.Format("({0}) NX-AD4608", card), String.Format("A{0}", x), sensorCount, 0, 0)
                ' The pin number keeps running across cards. With start 3 and increment 4, the
                ' first card gets pins 3 to 31 and the next card starts at 35.
                sensorCount += connectorPinIncrement
                Yield New CardInfo(String.Format("({0}) NX-AD4608", card), String.Format("B{0}", x), sensorCount, 0, 0)
                sensorCount += connectorPinIncrement
            Next
        Next
    End Function

    Public Shared Iterator Function GetValveLayout() As IEnumerable(Of CardInfo)
        Dim sensorCount As Integer = 13
        For ioCard As Integer = 1 To CInt(_max_xai / 8)
            ' Each card adds 8 to the count, so the first card gets 13 to 19 and the second gets
            ' 21 to 27. The count then reaches 29, so the third card starts again at 13.
            If sensorCount = 29 Then sensorCount = 13
            ' Block takes only the values 1 and 4, which gives A1, B1, A4 and B4.
            For block As Integer = 1 To 4 Step 3
                Yield New CardInfo(String.Format("({0}) NX-DA3605", ioCard), String.Format("A{0}", block), sensorCount, 0, 0)
                sensorCount += 2
                Yield New CardInfo(String.Format("({0}) NX-DA3605", ioCard), String.Format("B{0}", block), sensorCount, 0, 0)
                sensorCount += 2
            Next
        Next
    End Function

    Public Shared Iterator Function GetDigitalLayout(ByVal signalStart As Integer, ByVal signalIncrement As Integer) As IEnumerable(Of CardInfo)
        Dim channelCount As Integer = signalStart
        ' Digital cards are numbered from 2 to _max_xdi + 1, with 16 channels each.
        For card As Integer = 2 To _max_xdi + 1
            For chan As Integer = 1 To 16
                Yield New CardInfo(String.Format("({0}) NX-ID5442", card), String.Format("{0}", chan), channelCount, 0, 0)
                channelCount += signalIncrement
            Next
        Next
    End Function


End Class


Public Class ucInterfaceSignalsPosition
    Inherits CardDisplay
    Implements IEnableLogger

    Private _testData As List(Of Double)
    Private _increment As Integer

    Public Sub New()
        _testData = GetTestData().Select(Function(d) CDbl(d.Counts)).ToList()
    End Sub

    Protected Overrides Sub PollingActionHandler(sender As Object, e As EventArgs)
        UpdateDisplay(ucInterfaceSignalsHelpers.GetAnalogValues(ConnectionMgr.Current.DeviceServer.GetPosition(Enumerable.Range(1, _max_xai)), Function(d) d / 1500))
    End Sub

    Protected Overrides Sub BuildDisplay()
        ' Position uses pins 3, 7, 11 and so on, on cards 2, 4, and so on.
        BuildDisplay(ucInterfaceSignalsHelpers.GetXaiLayout(3, 4, 2, 2))
    End Sub

End Class


Public Class ucInterfaceSignalsPressure
    Inherits CardDisplay
    Implements IEnableLogger

    Private _testData As List(Of Double)
    Private _increment As Integer

    Public Sub New()
        _testData = GetTestData().Select(Function(d) CDbl(d.Counts)).ToList()
    End Sub

    Protected Overrides Sub PollingActionHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateDisplay(ucInterfaceSignalsHelpers.GetAnalogValues(ConnectionMgr.Current.DeviceServer.GetPressure(Enumerable.Range(1, _max_xai)), Function(d) d / 1500))
    End Sub

    Protected Overrides Sub BuildDisplay()
        ' Pressure uses pins 1, 5, 9 and so on, on cards 1, 3, and so on.
        BuildDisplay(ucInterfaceSignalsHelpers.GetXaiLayout(1, 4, 1, 2))
    End Sub

End Class


Public Class ucInterfaceSignalsValveCommand
    Inherits CardDisplay
    Implements IEnableLogger

    Protected Overrides Sub PollingActionHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateDisplay(ucInterfaceSignalsHelpers.GetAnalogValues(ConnectionMgr.Current.DeviceServer.GetOutputCommand(Enumerable.Range(1, _max_xai)), Function(d) d / 1500))
    End Sub

    Protected Overrides Sub BuildDisplay()
        BuildDisplay(ucInterfaceSignalsHelpers.GetValveLayout())
    End Sub

End Class
