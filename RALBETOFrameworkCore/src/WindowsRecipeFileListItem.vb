Public MustInherit Class WindowsRecipeFileListItem
    Inherits RecipeFileListItem

    ''' <summary>
    ''' Both fields are set once in the constructor and never change.
    ''' </summary>
    Private ReadOnly _name As String
    Private ReadOnly _lastWritten As DateTime

    Public ReadOnly Property LastWritten() As DateTime
        Get
            Return _lastWritten
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property

    Protected Sub New(path As String, lastWritten As DateTime)
        ' Folder and extension are dropped, e.g. Recipes\Mix.rcp gives Mix; a folder keeps its whole name.
        _name = If(TypeOf Me Is WindowsRecipeFileListDirectory, System.IO.Path.GetFileName(path), System.IO.Path.GetFileNameWithoutExtension(path))
        _lastWritten = lastWritten
    End Sub

End Class
