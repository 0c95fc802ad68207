''' <summary>
''' Extends GatherDataSample with DataCache, a list of string arrays that starts empty.
''' </summary>
Public Class PowerPMacGatherDataSample
    Inherits GatherDataSample
    Public DataCache As New List(Of String())
End Class
