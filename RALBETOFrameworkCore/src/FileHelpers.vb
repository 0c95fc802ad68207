''' <summary>
''' Shared file-system helpers: clear attribute flags, remove read-only marks from one or many
''' files, and delete a folder tree whose files may be read-only.
''' </summary>
Public Class FileHelpers

    Public Shared Function RemoveAttribute(attributes As IO.FileAttributes, attributesToRemove As IO.FileAttributes) As IO.FileAttributes
        ' Clears only the given bits. For example, ReadOnly Or Archive with ReadOnly removed gives
        ' Archive, and bits that were not set stay unset.
        Return attributes And (Not attributesToRemove)
    End Function

    Public Shared Sub RemoveReadOnly(filePath As String)
        ' Any failure, such as a missing file or denied access, is swallowed, so the file is
        ' simply left unchanged.
        Try
            Dim attributes = IO.File.GetAttributes(filePath)
            attributes = FileHelpers.RemoveAttribute(attributes, IO.FileAttributes.ReadOnly)
            IO.File.SetAttributes(filePath, attributes)
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub RemoveReadOnly(filePaths() As String)
        For Each path As String In filePaths
            RemoveReadOnly(path)
        Next
    End Sub

    Public Shared Sub DeleteRecursiveFolder(ByVal pFolderPath As String)
        ' A missing folder is a no-op. Errors inside an existing tree are not caught.
        If IO.Directory.Exists(pFolderPath) Then
            ' Subfolders are emptied and removed first, so Directory.Delete below finds an empty
            ' folder.
            For Each pSubFolder As String In IO.Directory.GetDirectories(pFolderPath)
                DeleteRecursiveFolder(pSubFolder)
            Next
            For Each pFileName As String In IO.Directory.GetFiles(pFolderPath)
                Dim pFilePath As String = IO.Path.Combine(pFolderPath, IO.Path.GetFileName(pFileName))
                ' Setting Normal clears ReadOnly, which File.Delete would otherwise refuse.
                IO.File.SetAttributes(pFilePath, IO.FileAttributes.Normal)
                IO.File.Delete(pFileName)
            Next
            IO.Directory.Delete(pFolderPath)
        End If
    End Sub
End Class
