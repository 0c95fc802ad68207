''' <summary>
''' Holds one file-listing entry, either a file or a directory, with its name, containing folder,
''' modification text and a validity flag and message. The type defaults to file.
''' </summary>
Public Class FileExplorerItem

  Public Sub New(name As String, dateLastModified As String, directoryFullPath As String, Optional itemType As FileExplorerItemType = FileExplorerItemType.File)
    Me.Name = name
    Me.DateLastModified = dateLastModified
    Me.DirectoryFullPath = directoryFullPath
    Me.ItemType = itemType
  End Sub

  Public Property InvalidMessage As String
  Public Property IsInvalid As Boolean

  Public Property Name As String
    Get
      If ItemType = FileExplorerItemType.Directory Then
        Return _name
      Else
        If String.IsNullOrEmpty(DirectoryFullPath) Then
          Return _name
        Else
          ' A file with a folder set loses its extension, so "report.txt" in "C:\Data" reads back
          ' as "report". Directories always keep the stored name.
          Return IO.Path.GetFileNameWithoutExtension(IO.Path.Combine(Me.DirectoryFullPath, _name))
        End If
      End If
    End Get
    Set(value As String)
      _name = value
    End Set
  End Property
  Private _name As String

  Public Property DateLastModified As String
  Public ReadOnly Property DateLastModifiedShort As String
    Get
      If String.IsNullOrEmpty(DateLastModified) Then
        Return String.Empty
      Else
        ' Parsed with the current culture on every read. Text that is not a date makes this getter
        ' throw.
        Return DateTime.Parse(DateLastModified).ToShortDateString()
      End If
    End Get
  End Property

  Public Property DirectoryFullPath As String
  Public Property ItemType As FileExplorerItemType

End Class
