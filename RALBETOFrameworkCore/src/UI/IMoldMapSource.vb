Namespace UI
''' <summary>
''' Describes a mold map image and the nozzles placed on it, by index.
''' </summary>
Public Interface IMoldMapSource

    Property Name As String

    Function GetNozzle(index As Integer) As IMoldMapNozzle
    Function GetAllNozzles() As IEnumerable(Of IMoldMapNozzle)
    Function GetImage() As Image
    Function GetCount() As Integer
    ' The mold image, alone and with its nozzles drawn on it, as image strings for reports.
    Function GetMoldImageString() As String
    Function GetMoldImageWithNozzlesString() As String

    Event ImageChanged(sender As Object, e As EventArgs)
    Event NozzleCountChanged(sender As Object, e As EventArgs)
End Interface
End Namespace
