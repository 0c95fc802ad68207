Public Class DragDropData

    Public Property Name As String
    Public Property Index As Integer
    Public Property Source As String

    ''' <summary>
    ''' Starts as Nothing, while TableContents starts as an empty list.
    ''' </summary>
    Public Property Content As List(Of String)

    Public Property TableContents As New List(Of List(Of String))
    Public Property SelectedIndex As Integer

    Public Property DirectoryFullPath As String

    ''' <summary>
    ''' When we want to add a default file to the drop panel. 
    ''' Like when running a test, add the configuration file and protocol file.
    ''' The dragged object need to be copied to folder. We don't want the source file to be copied, though
    ''' </summary>
    Public Property IgnoreFileCopy As Boolean
    Public Property IsDirectory As Boolean
    ''' <summary>
    ''' InvalidMessage holds the reason text to go with IsInvalid.
    ''' </summary>
    Public Property IsInvalid As Boolean
    Public Property InvalidMessage As String
End Class
