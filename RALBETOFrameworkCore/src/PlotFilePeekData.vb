''' <summary>
''' Fields parsed from a trace file name by ReadFile, plus its path.
''' </summary>
Public Class PlotFilePeekData

    Public Property Name As String
    Public Property FileDate As Date
    Public Property CycleNumber As Integer
    Public Property FileExtension As String
    Public Property FullName As String

End Class
